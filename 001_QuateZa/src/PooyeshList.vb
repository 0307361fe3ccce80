' Holds one WPF window's state: a QuateZaEntities instance, a dispatcher timer, the current
' Barnameh, selection strings and three flags.
Imports System.Net.Http
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class PooyeshList
    Inherits Window

    ''' <summary>
    ''' Created with each window, so each window has its own instance.
    ''' </summary>
    Private db As New QuateZaEntities
    Dim tozih As JntNum2Text.Num2Text
    Dim yearCode As Integer

    ''' <summary>
    ''' Stays Nothing until assigned.
    ''' </summary>
    Private stateTimer As System.Windows.Threading.DispatcherTimer

    Dim Noe As String
    Dim NoeTarikh As String
    Dim TarikhNoe As Integer
    Dim currentBarnameh As Barnameh
    Dim SelectType As String
    Dim Selectradif As String
    Dim Selectserial As String

    Dim radioamani As Boolean
    Dim radioBastankar As Boolean
    Dim ch_mostaajel As Boolean
End Class
