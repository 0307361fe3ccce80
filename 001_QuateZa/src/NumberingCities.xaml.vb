' A lookup window that lists NumberingCities rows from a QuateZaEntities context, narrows them as
' text is typed into txtKarbar1, and on double-click or Enter hands back the chosen row's name.
' The Loaded and TextChanged handlers share the form-level context db. sendvalue opens its own new
' context and finds the row again by the Code shown in the first selected cell. The name goes into
' the Shared NameM, which keeps its value after this window closes. Escape, the image and the
' button close the window without touching NameM.
Imports System.Data.Entity
Imports System.Drawing.Text
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Public Class NumberingCities_form


	''' <summary>
	''' DragMove throws when the left mouse button is not down, so the empty Catch keeps a stray
	''' click from failing.
	''' </summary>
	Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
		Try
			DragMove()
		Catch ex As Exception
		End Try
	End Sub

	Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
		Close()
	End Sub

	Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
		Try
			DragMove()
		Catch ex As Exception
		End Try
	End Sub

	Private Sub Rectangle_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
		Try
			DragMove()
		Catch ex As Exception
		End Try
	End Sub

	Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
		Close()
	End Sub
	''' <summary>
	''' This is Shared, so a value set here stays until a later selection overwrites it, even across
	''' new windows.
	''' </summary>
	Public Shared NameM As String
	Dim db As New QuateZaEntities
	''' <summary>
	''' The grid takes focus only to select the first row. Focus then moves on to the search box.
	''' </summary>
	Private Sub NumberingCities_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
		DataGrid.ItemsSource = db.NumberingCities.ToList
		DataGrid.Focus()
		DataGrid.SelectedIndex = 0
		txtKarbar1.Focus()
	End Sub

	Private Sub NumberingCities_PreviewKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.PreviewKeyDown
		If e.Key = Key.Escape Then
			Me.Close()
		End If
	End Sub

	''' <summary>
	''' Empty text reloads every row. Other text matches either column as a substring: "12" keeps a
	''' row whose Code is "120" or whose name contains "12".
	''' </summary>
	Private Sub txtKarbar1_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtKarbar1.TextChanged
		If txtKarbar1.Text = "" Then
			DataGrid.ItemsSource = db.NumberingCities.ToList
		Else
			DataGrid.ItemsSource = db.NumberingCities.Where(Function(a) a.Code.Contains(txtKarbar1.Text) OrElse a.name.Contains(txtKarbar1.Text)).ToList
		End If

	End Sub

	Private Sub DataGrid_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles DataGrid.MouseDoubleClick
		sendvalue()
	End Sub
	Protected Sub sendvalue()
		Dim db As New QuateZaEntities
		Try


			Dim sh = DataGrid.SelectedItem
			' The first selected cell is the Code column, and its text is used to find the row. If
			' nothing is selected or no row matches, the exception is swallowed and the window
			' stays open.
			Dim t = TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(sh), TextBlock).Text
			Dim ds = db.NumberingCities.Where(Function(a) a.Code = t).FirstOrDefault
			' The name is copied and the window closed only while Tag is False. Otherwise the
			' window stays open with NameM unchanged.
			If Me.Tag = False Then

				Dim brn As New Navgan_form

				NameM = ds.name.ToString
				Me.Close()
			End If
		Catch ex As Exception

		End Try
	End Sub

	Private Sub DataGrid_PreviewKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DataGrid.PreviewKeyDown
		If e.Key = Key.Enter Then
			sendvalue()
		End If
	End Sub

	''' <summary>
	''' Down moves focus from the search box to the first row. If the grid has no rows, the
	''' container is Nothing and the focus calls throw into the empty Catch.
	''' </summary>
	Private Sub txtKarbar1_PreviewKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtKarbar1.PreviewKeyDown
		If e.Key = Key.Down Then
			Try
				Dim firstRowItem As DataGridRow = DirectCast(DataGrid.ItemContainerGenerator.ContainerFromIndex(0), DataGridRow)
				FocusManager.SetIsFocusScope(firstRowItem, True)
				FocusManager.SetFocusedElement(firstRowItem, firstRowItem)
			Catch ex As Exception
			End Try
		End If
	End Sub

	''' <summary>
	''' Clearing the text raises TextChanged, which reloads the full list.
	''' </summary>
	Private Sub btnEmpty1_Click(sender As Object, e As RoutedEventArgs)
		txtKarbar1.Text = ""
	End Sub
End Class
