Imports System.Data.Entity
Imports MhclassLib
Partial Public Class Fishvarizi_form
	Public Sub New()
		InitializeComponent()
	End Sub
	''' <summary>
	''' One entity context serves every handler for the whole life of the window, so grid loads,
	''' searches, edits, inserts and deletes all share its tracked entities.
	''' </summary>
	Dim db As New QuateZaEntities
	''' <summary>
	''' DragMove raises an exception when the left mouse button is not pressed, so the empty Catch
	''' turns such a press into a no-op.
	''' </summary>
	Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
		Try
			Me.DragMove()
		Catch ex As Exception
		End Try
	End Sub

	Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
		Me.Close()
	End Sub

	Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
		Try
			Me.DragMove()
		Catch ex As Exception
		End Try
	End Sub

	Private Sub Rectangle_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
		Try
			Me.DragMove()
		Catch ex As Exception
		End Try
	End Sub

	Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
		Me.Close()
	End Sub

	''' <summary>
	''' Both search boxes call search, so each keystroke filters the grid by both boxes at once.
	''' </summary>
	Private Sub txt1_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txt1.TextChanged
		Call search()
	End Sub

	Private Sub Fishvarizi_form_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
		Dim pdate As New Arash.PersianDate(Now)
		' All rows are loaded and then sorted in memory by descending ID, so SelectedIndex 0 below
		' is the row with the highest ID.
		DataGrid.ItemsSource = db.Fish.ToList.OrderByDescending(Function(p) p.ID).ToList
		txt1.Focus()
		DataGrid.SelectedIndex = 0
		txttarikhfish.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
		txttarikhfish.Text = pdate.ToString
		txtnovefish.SelectedIndex = 0
		' The entry panel stays hidden until btnDarj_Click or btnvirayesh_Click shows it.
		griddarj.Visibility = Visibility.Hidden
	End Sub

	Private Sub Ostanha_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.PreviewKeyDown
		If e.Key = Key.Escape Then
			Me.Close()
		End If
	End Sub

	''' <summary>
	''' Sets the insert caption, which btn_Click treats as "not edit". It also clears the text
	''' fields and re-enables the fields that btnvirayesh_Click disabled. The date and the type
	''' selection keep their previous values.
	''' </summary>
	Private Sub btnDarj_Click(sender As Object, e As RoutedEventArgs)
		griddarj.Visibility = Visibility.Visible
		btn.Content = "ثبت"
		txtshomarefish.Text = ""
		txtserialfish.Text = ""
		txtmablaghfish.Text = ""
		txttozihatfish.Text = ""
		txttarikhfish.IsEnabled = True
		txtshomarefish.IsEnabled = True
		txtserialfish.IsEnabled = True
		txtmablaghfish.IsEnabled = True
		txtnovefish.IsEnabled = True
	End Sub

	Private Async Sub btnDelete_Click(sender As Object, e As RoutedEventArgs)
		griddarj.Visibility = Windows.Visibility.Hidden
		Try
			Dim mancode = CType(DataGrid.SelectedItem, Fish)
			' CodeRahgiri is only filled from the Addfish result, so a row without it has no
			' remote counterpart. Such a row is removed locally at once, with no confirmation and
			' no remote call.
			If IsNothing(mancode.CodeRahgiri) Or mancode.CodeRahgiri = "" Then
				db.Fish.Remove(db.Fish.Where(Function(p) p.ID = mancode.ID).Select(Function(p) p).FirstOrDefault)
				Dim x = db.SaveChanges
				DataGrid.ItemsSource = db.Fish.ToList.OrderByDescending(Function(p) p.ID).ToList
				Me.UpdateLayout()
				PersianMessageBox_Mhclass.Show("میان کد تک حلقه از فهرست مورد نظر پاک شد")
				Exit Sub
			End If
			' A non-numeric tracking code makes this conversion throw, and the outer Catch then
			' shows the generic delete error.
			Dim rahgiriID As Long = CType(mancode.CodeRahgiri, Long)
			Dim d As MessageBoxResult
			d = PersianMessageBox_Mhclass.Show("آیا میان کد به همراه وضعیت آن از بانک اطلاعاتی حذف شود؟", "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Question)
			If d = MessageBoxResult.Yes Then
				busyIndicator.IsBusy = True
				' The remote delete must succeed before the local row is removed. Non-empty Item2
				' carries an error text, and Item1 False means the code was not found. Every
				' failure path calls Sazman.Abort and clears the busy indicator.
				Dim result = Await Sazman.deletefish(rahgiriID)
				If result.Item2 <> "" Then
					Dim d00 As MessageBoxResult = PersianMessageBox_Mhclass.Show("خطایی در سامانه سازمان بورس به شرح زیر رخ داده است ." & result.Item2, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
					Sazman.Abort()
					busyIndicator.IsBusy = False
					Exit Sub
				End If
				If result.Item1 = False Then
					Dim d00 As MessageBoxResult = PersianMessageBox_Mhclass.Show("میان کد در سامانه سازمان بورس یافت نشد. لطفا کارشناسان مربوطه را در جریان قرار دهید.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
					Sazman.Abort()
					busyIndicator.IsBusy = False
					Exit Sub
				End If
				Try
					' The local row is found by tracking code, not by ID. If this save fails after
					' the remote delete has succeeded, the local row remains and the user is told
					' to try again.
					Dim mancodedb = db.Fish.Where(Function(p) p.CodeRahgiri = mancode.CodeRahgiri).Select(Function(p) p).FirstOrDefault
					Dim deletemancodedb = db.Fish.Remove(mancodedb)
					Dim x = db.SaveChanges
				Catch ex As Exception
					PersianMessageBox_Mhclass.Show("خطا در حذف شناسه واریزی از فهرست داده ها مجددا تلاش کنید در صورت بروز خطا لطفا با کارشناسان تماس بگیرید.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
					Sazman.Abort()
					busyIndicator.IsBusy = False
					Exit Sub
				End Try
				busyIndicator.IsBusy = False
				PersianMessageBox_Mhclass.Show("شناسه واریزی " & rahgiriID.ToString & " با موفقیت از سامانه پاک شد.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
				DataGrid.ItemsSource = db.Fish.ToList.OrderByDescending(Function(p) p.ID).ToList
			End If
		Catch ex As Exception
			Dim d0 As MessageBoxResult = PersianMessageBox_Mhclass.Show("خطا در حذف شناسه واریزی لطفا با کارشناسان تماس بگیرید.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
		End Try
		Me.UpdateLayout()
	End Sub
	Private Sub btnbstan_Click(sender As Object, e As RoutedEventArgs) Handles btnbstan.Click
		griddarj.Visibility = Windows.Visibility.Hidden
	End Sub

	Private Sub txt2_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txt2.TextChanged
		Call search()
	End Sub
	''' <summary>
	''' The query is composed before ToList, so both Contains filters run in the database. An empty
	''' box matches every row, because Contains("") is true. For example, txt1 "12" with an empty
	''' txt2 lists every row whose shomarefish contains "12". These results are not reordered by ID.
	''' </summary>
	Protected Sub search()
		Me.DataGrid.ItemsSource = db.Fish.Where(Function(P) P.shomarefish.Contains(txt1.Text) And P.tarikhfish.Contains(txt2.Text)).ToList
	End Sub
	''' <summary>
	''' The mode is chosen by the button caption. Edit mode saves only the description, since
	''' btnvirayesh_Click disabled the other fields. Any other caption validates the input, checks
	''' for duplicates, registers the receipt remotely and then stores it locally.
	''' </summary>
	Private Async Sub btn_Click(sender As Object, e As RoutedEventArgs) Handles btn.Click
		Try
			If btn.Content = "ویرایش" Then
				' The Tag holds the ID set by btnvirayesh_Click. A missing Tag or row throws here,
				' and the Catch only re-enables the fields without any message.
				Dim editId = CType(txtshomarefish.Tag, Integer)
				Dim eid = db.Fish.Where(Function(p) p.ID = editId).Select(Function(p) p).FirstOrDefault
				eid.tozihatfish = txttozihatfish.Text
				Dim k = db.SaveChanges
				PersianMessageBox_Mhclass.Show("ویرایش با موفقیت انجام شد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
				griddarj.Visibility = Windows.Visibility.Hidden
				DataGrid.ItemsSource = db.Fish.ToList.OrderByDescending(Function(p) p.ID).ToList
				Me.UpdateLayout()
				txttarikhfish.IsEnabled = True
				txtshomarefish.IsEnabled = True
				txtserialfish.IsEnabled = True
				txtmablaghfish.IsEnabled = True
				txtnovefish.IsEnabled = True
				Return
			End If
		Catch ex As Exception
			txttarikhfish.IsEnabled = True
			txtshomarefish.IsEnabled = True
			txtserialfish.IsEnabled = True
			txtmablaghfish.IsEnabled = True
			txtnovefish.IsEnabled = True
			Exit Sub
		End Try
		' Number, amount, serial and a type are required, while the description may be empty.
		If txtshomarefish.Text = "" Or txtmablaghfish.Text = "" Or txtserialfish.Text = "" Or txtnovefish.SelectedIndex = -1 Then
			Dim d As MessageBoxResult = PersianMessageBox_Mhclass.Show("اطلاعات خواسته شده در پنل دارای مشکل میباشد.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
			Exit Sub
		End If
		' A duplicate is any stored row with the same number and serial pair, counted in memory
		' over all rows.
		Dim orjinalFish = db.Fish.ToList.Where(Function(p) p.shomarefish = txtshomarefish.Text And p.serialfish = txtserialfish.Text).Count
		If orjinalFish > 0 Then
			PersianMessageBox_Mhclass.Show("شماره فیش تکراری میباشد.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
			Exit Sub
		End If
		' The picked Gregorian date is converted to a Persian date. Its day, month and year are
		' then copied into the service type, with the month number cast straight to
		' SazmanService.PersianMonth.
		Dim perDatess As New Arash.PersianDate(txttarikhfish.SelectedDate.Value)
		Dim sazmanfishs As New SazmanService.Receipt
		Dim perdate As New SazmanService.PersianDate
		perdate.Day = perDatess.Day
		perdate.Month = CType(perDatess.Month, SazmanService.PersianMonth)
		perdate.Year = perDatess.Year
		sazmanfishs.DepositDate = perdate
		sazmanfishs.Number = CType(txtshomarefish.Text, Long)
		sazmanfishs.Serial = txtserialfish.Text
		sazmanfishs.Cost = CType(txtmablaghfish.Text, Long)
		Dim nove As ComboBoxItem = CType(txtnovefish.SelectedItem, ComboBoxItem)
		Try
			' The receipt type comes from the selected item's Tag as an integer. Any failure in
			' that conversion falls back to ReceiptType.Other.
			Dim fishtype As SazmanService.ReceiptType = Nothing
			fishtype = CType(nove.Tag, Integer)
			sazmanfishs.Type = fishtype
		Catch ex As Exception
			sazmanfishs.Type = SazmanService.ReceiptType.Other
		End Try
		busyIndicator.IsBusy = True
		' The receipt is registered remotely first, and a local row is written only when no error
		' text comes back. Item1 becomes CodeRahgiri, which later sends btnDelete_Click down the
		' remote-delete path.
		Dim result = Await Sazman.Addfish(sazmanfishs)
		busyIndicator.IsBusy = False
		If result.Item2 <> "" Then
			PersianMessageBox_Mhclass.Show("خطایی در سامانه سازمان بورس به شرح زیر رخ داده است ." & result.Item2, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
			Sazman.Abort()
			busyIndicator.IsBusy = False
			Exit Sub
		End If
		Try
			Dim s As New Fish
			' The stored date is the picker's display text, which is the same kind of string that
			' search matches with txt2.
			s.tarikhfish = txttarikhfish.Text.ToString
			s.shomarefish = txtshomarefish.Text
			s.serialfish = txtserialfish.Text.Trim
			s.mablaghfish = CType(txtmablaghfish.Text, Decimal)
			s.novefish = CType(nove.Tag.ToString, String)
			s.tozihatfish = txttozihatfish.Text
			Try
				s.CodeRahgiri = result.Item1.ToString
			Catch ex As Exception
				s.CodeRahgiri = ""
			End Try
			db.Fish.Add(s)
			Dim x = db.SaveChanges
		Catch ex As Exception
			Dim d00 As MessageBoxResult = PersianMessageBox_Mhclass.Show("خطا در ثبت اطلاعات در سامانه لطفا با کارشناسان تماس بگیرید. ", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
			Sazman.Abort()
			busyIndicator.IsBusy = False
			Exit Sub
		End Try
		Dim d0 As MessageBoxResult = PersianMessageBox_Mhclass.Show("اطلاعات فیش با موفقیت ثبت شد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
		griddarj.Visibility = Windows.Visibility.Hidden
		DataGrid.ItemsSource = db.Fish.ToList.OrderByDescending(Function(p) p.ID).ToList
		Me.UpdateLayout()
	End Sub

	''' <summary>
	''' Lets the user cancel a pending remote call and release the busy overlay.
	''' </summary>
	Private Sub btnAbort_Click(sender As Object, e As RoutedEventArgs)
		Sazman.Abort()
		busyIndicator.IsBusy = False
	End Sub

	''' <summary>
	''' Re-formats numeric input with group separators and puts the caret at the end. For example,
	''' "1500000" becomes "1,500,000", and commas are stripped before parsing.
	''' </summary>
	Private Sub rial_TextChanged(sender As Object, e As TextChangedEventArgs)
		Dim txtBox As TextBox = CType(sender, TextBox)
		If txtBox.Text <> String.Empty And IsNumeric(txtBox.Text) Then
			txtBox.Text = Double.Parse(txtBox.Text.Replace(",", "")).ToString("N0")
			txtBox.Select(txtBox.Text.Length, 0)
		End If
	End Sub
	''' <summary>
	''' Rejects a composed input whenever its last character is not a digit.
	''' </summary>
	Protected Sub typeNumber(sender As Object, e As TextCompositionEventArgs)
		If Not (Char.IsDigit(e.Text, e.Text.Length - 1)) Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' Clearing the box raises TextChanged, which reruns search.
	''' </summary>
	Private Sub btnEmpty1_Click(sender As Object, e As RoutedEventArgs)
		txt1.Text = ""
	End Sub

	Private Sub btnEmpty2_Click(sender As Object, e As RoutedEventArgs)
		txt2.Text = ""
	End Sub

	''' <summary>
	''' Copies the selected row into the panel, stores its ID in the Tag for btn_Click, and disables
	''' every field except the description. With no selection, the cast yields Nothing and the
	''' exception is swallowed, so the panel stays open with the edit caption.
	''' </summary>
	Private Sub btnvirayesh_Click(sender As Object, e As RoutedEventArgs)
		griddarj.Visibility = Windows.Visibility.Visible
		btn.Content = "ویرایش"
		Try
			Dim fishtt = CType(DataGrid.SelectedItem, Fish)
			txtshomarefish.Tag = fishtt.ID
			txttarikhfish.Text = fishtt.tarikhfish
			txtshomarefish.Text = fishtt.shomarefish
			txtserialfish.Text = fishtt.serialfish
			' The Decimal amount is converted implicitly to text here, and the type selection is
			' not loaded from the row.
			txtmablaghfish.Text = fishtt.mablaghfish
			txttozihatfish.Text = fishtt.tozihatfish
			txttarikhfish.IsEnabled = False
			txtshomarefish.IsEnabled = False
			txtserialfish.IsEnabled = False
			txtmablaghfish.IsEnabled = False
			txtnovefish.IsEnabled = False
		Catch ex As Exception

		End Try
	End Sub
End Class
