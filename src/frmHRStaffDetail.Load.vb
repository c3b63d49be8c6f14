Imports System.Drawing.Drawing2D
Imports DevExpress.XtraScheduler.Drawing

Partial Public Class frmHRStaffDetail
  Inherits DevExpress.XtraEditors.XtraForm

  ''' <summary>
  ''' Rebuilds the attendance grid and the attendance scheduler for myStaffID from
  ''' agHRSTAFFATTENDANCE, then fills the per-type total labels from GetTotalDays. The scheduler's
  ''' appointments, the table's rows and its columns are all cleared first, so calling this again
  ''' replaces the data instead of adding to it. Any exception closes the recordset if it is open
  ''' and shows a message box instead of propagating.
  ''' </summary>
  Private Sub CreateAttendanceTableAndPopGrid()
    Dim myRecordSet As New ADODB.Recordset
    Try
      Dim col As DataColumn
      Dim newRow As DataRow
      ' Two slots read back from GetTotalDays: index 0 is shown as the total and index 1 as the
      ' workday count in brackets.
      Dim aryTotDays(1) As Double
      Dim newAppointment As DevExpress.XtraScheduler.Appointment

      schedStoreStaffAttendance.Appointments.Clear()
      myStaffAttendanceTable.Clear()
      ' Columns are cleared as well as rows so the schema below can be added again on every call
      ' without a duplicate-column error.
      myStaffAttendanceTable.Columns.Clear()

      aryTotDays(0) = 0
      aryTotDays(1) = 0

      col = New DataColumn
      col.ColumnName = "SYSID"
      col.DataType = System.Type.GetType("System.Int64")
      col.ReadOnly = True
      col.Unique = False
      myStaffAttendanceTable.Columns.Add(col)
      col = New DataColumn
      col.ColumnName = "Type"
      col.DataType = System.Type.GetType("System.String")
      col.ReadOnly = True
      col.Unique = False
      myStaffAttendanceTable.Columns.Add(col)
      col = New DataColumn
      col.ColumnName = "Start Date"
      col.DataType = System.Type.GetType("System.DateTime")
      col.ReadOnly = True
      col.Unique = False
      myStaffAttendanceTable.Columns.Add(col)
      col = New DataColumn
      col.ColumnName = "End Date"
      col.DataType = System.Type.GetType("System.DateTime")
      col.ReadOnly = True
      col.Unique = False
      col.AllowDBNull = True
      myStaffAttendanceTable.Columns.Add(col)
      col = New DataColumn
      col.ColumnName = "Notes"
      col.DataType = System.Type.GetType("System.String")
      col.ReadOnly = True
      col.Unique = False
      col.AllowDBNull = True
      myStaffAttendanceTable.Columns.Add(col)
      col = New DataColumn
      col.ColumnName = "Authorised By"
      col.DataType = System.Type.GetType("System.String")
      col.ReadOnly = True
      col.Unique = False
      myStaffAttendanceTable.Columns.Add(col)
      col = New DataColumn
      col.ColumnName = "Doctors Note"
      col.DataType = System.Type.GetType("System.String")
      col.ReadOnly = True
      col.Unique = False
      myStaffAttendanceTable.Columns.Add(col)
      col = New DataColumn
      col.ColumnName = "Payed"
      col.DataType = System.Type.GetType("System.String")
      col.ReadOnly = True
      col.Unique = False
      myStaffAttendanceTable.Columns.Add(col)


      ' Single quotes in the staff ID are doubled so an ID containing an apostrophe stays inside
      ' the SQL string literal.
      mySQLString = "SELECT SYSHRSTAFFATTENDANCE, dSTART, dEND, sTYPE, sNOTES, sAUTHORISEDBY, " & _
                    "bDOCTORSNOTE, bPAYED " & _
                    "FROM agHRSTAFFATTENDANCE WHERE sSTAFFID='" & Replace(myStaffID, "'", "''") & "'"
      ' A keyset cursor gives a usable RecordCount for the check below. With zero rows the loop is
      ' skipped and the grid is bound to an empty table.
      myRecordSet.Open(mySQLString, myDad.myConnection, _
             ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)

      If myRecordSet.RecordCount > 0 Then
        myRecordSet.MoveFirst()
        While Not myRecordSet.EOF
          ' Each attendance record produces one scheduler appointment and one grid row. Both carry
          ' the same SYSHRSTAFFATTENDANCE value, in the appointment's custom field and in the
          ' row's SYSID column.
          newAppointment = schedStoreStaffAttendance.CreateAppointment(DevExpress.XtraScheduler.AppointmentType.Normal)
          newAppointment.Start = myRecordSet.Fields("dSTART").Value
          newAppointment.CustomFields("SYSID") = myRecordSet.Fields("SYSHRSTAFFATTENDANCE").Value
          newRow = myStaffAttendanceTable.NewRow
          newRow("SYSID") = myRecordSet.Fields("SYSHRSTAFFATTENDANCE").Value
          newRow("Type") = myRecordSet.Fields("stype").Value
          ' The type text picks the scheduler label index. For example, "Illness" gives 2 and
          ' "Maternity/Paternity" gives 4, while any unlisted type, such as "Unauthorised", falls
          ' through to 3.
          Select Case newRow("Type").ToString
            Case "Holiday"
              newAppointment.LabelId = 0
            Case "Training"
              newAppointment.LabelId = 1
            Case "Illness"
              newAppointment.LabelId = 2
            Case "Maternity/Paternity"
              newAppointment.LabelId = 4
            Case Else
              newAppointment.LabelId = 3
          End Select
          newRow("Start Date") = myRecordSet.Fields("dSTART").Value
          ' An end date earlier than the start date is treated as having no end. The grid shows a
          ' blank End Date and the appointment's End is not assigned here. When the end equals or
          ' follows the start, both the row and the appointment get it.
          If myRecordSet.Fields("dEND").Value < myRecordSet.Fields("dSTART").Value Then
            newRow("End Date") = DBNull.Value
          Else
            newRow("End Date") = myRecordSet.Fields("dEND").Value
            newAppointment.End = myRecordSet.Fields("dEND").Value
          End If
          newRow("Notes") = myRecordSet.Fields("sNOTES").Value
          newRow("Authorised By") = myRecordSet.Fields("sAUTHORISEDBY").Value
          ' A null doctor's-note flag becomes False and a null paid flag becomes "False". As a
          ' result, both string columns show False for missing values rather than a blank.
          If myRecordSet.Fields("bDOCTORSNOTE").Value Is DBNull.Value Then
            newRow("Doctors Note") = False
          Else
            newRow("Doctors Note") = myRecordSet.Fields("bDOCTORSNOTE").Value
          End If
          If Not myRecordSet.Fields("bPAYED").Value Is DBNull.Value Then
            newRow("Payed") = myRecordSet.Fields("bPAYED").Value
          Else
            newRow("Payed") = "False"
          End If
          myStaffAttendanceTable.Rows.Add(newRow)
          myRecordSet.MoveNext()
          schedStoreStaffAttendance.Appointments.Add(newAppointment)
        End While
      End If

      myRecordSet.Close()

      ' The grid is bound to the rebuilt table, and then both the control and its view are
      ' refreshed so the new rows appear.
      gridStaffAttendance.DataSource = myStaffAttendanceTable
      gridStaffAttendance.RefreshDataSource()
      gridviewStaffAttendance.RefreshData()

      ' SYSID stays in the table so rows can be matched to appointments, but it is hidden from the
      ' user.
      gridviewStaffAttendance.Columns("SYSID").Visible = False

      ' myUsedEntitle is reset before the GetTotalDays calls, so it starts from zero on every
      ' rebuild.
      myUsedEntitle = 0
      aryTotDays = GetTotalDays("Holiday", myStaffID)
      lblTotHol.Text = aryTotDays(0).ToString & " (Of which " & aryTotDays(1).ToString & " were workdays)"
      aryTotDays = GetTotalDays("Illness", myStaffID)
      lblTotIll.Text = aryTotDays(0).ToString & " (Of which " & aryTotDays(1).ToString & " were workdays)"
      aryTotDays = GetTotalDays("Training", myStaffID)
      lblTotTrain.Text = aryTotDays(0).ToString & " (Of which " & aryTotDays(1).ToString & " were workdays)"
      aryTotDays = GetTotalDays("Maternity/Paternity", myStaffID)
      lblTotMatPat.Text = aryTotDays(0).ToString & " (Of which " & aryTotDays(1).ToString & " were workdays)"
      aryTotDays = GetTotalDays("Unauthorised", myStaffID)
      ' Unauthorised absence shows only the total, with no workday breakdown.
      lblTotUnauth.Text = aryTotDays(0).ToString

    Catch ex As Exception
      ' State is a bit mask, so the And tests the open bit. Closing only when open avoids raising
      ' a second error inside the handler.
      If (myRecordSet.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then myRecordSet.Close()
      cMsgBoxOK("OK", "There Was An Error Populating The Staff Member's Attendance", "Error", False, False)
    End Try

  End Sub 'CreateAttendanceTableAndPopGrid

  Private Sub frmHRStaffDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    LoadForm()

  End Sub  'Form_Load

  ''' <summary>
  ''' Populates every lookup list and the staff details on the form. blnLoading is set here and
  ''' cleared on the last line, so it brackets every population step, including CalcRateOfPay.
  ''' </summary>
  Private Sub LoadForm()
	blnLoading = True
		blnEPhoneChanged = False
    Dim myRecordset As New ADODB.Recordset

    Dim sRole As String
    Dim sStartDateRole As String

    ' A Nothing staff ID is the not-yet-saved case. The tabs that need an existing staff record
    ' are disabled, and the new record defaults to enabled.
    If myStaffID Is Nothing Then
      tabpageJobRole.PageEnabled = False
      tabpageTrainingAndDevelopment.PageEnabled = False
      tabpageSicknessAndHolidays.PageEnabled = False
      tabpageClockIn.PageEnabled = False
      chkEnabled.Checked = True
    Else
      tabpageJobRole.PageEnabled = True
      tabpageTrainingAndDevelopment.PageEnabled = True
      tabpageSicknessAndHolidays.PageEnabled = True
      tabpageClockIn.PageEnabled = True
    End If
    PopStaffInfo()
    ' arrDepts runs parallel to comboDeptGen's items: the department at combo index n has its
    ' SYSID at arrDepts(n). For that reason they are cleared together and filled in the same loop.
    arrDepts.Clear()
    comboDeptGen.Properties.Items.Clear()
    PopComboList(comboDivision, "s3STAFFDIVISiONS", "DIVISION")
    PopComboList(comboDepartment, "s3STAFFDEPARTMENTS", "DEPARTMENT")

    mySQLString = "SELECT * FROM s3STAFFDEPARTMENTS"
    myRecordset.Open(mySQLString, myDad.myConnection, _
                   ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)
    ' No MoveFirst is needed because a freshly opened recordset is already on its first record.
    If myRecordset.RecordCount > 0 Then
      While Not myRecordset.EOF
        comboDeptGen.Properties.Items.Add(myRecordset.Fields("DEPARTMENT").Value)
        arrDepts.Add((myRecordset.Fields("SYSID").Value))
        myRecordset.MoveNext()
      End While

    End If
    PopStaffHourSchedAndTimes()

    PopRetailOutlets()


    ' The departments recordset stays open through PopStaffHourSchedAndTimes and PopRetailOutlets.
    ' It is closed only here, before the same object is reopened for the staff query.
    myRecordset.Close()
    ' Forename and surname are joined with a space for display. arrayStaffID holds each STAFFID in
    ' the same order the names are added to comboLine.
    mySQLString = "SELECT FORENAME + ' ' + SURNAME AS Name, STAFFID FROM    s3STAFF"
    myRecordset.Open(mySQLString, myDad.myConnection, _
             ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)
    arrayStaffID.Clear()
    If myRecordset.RecordCount > 0 Then
      myRecordset.MoveFirst()
      While Not myRecordset.EOF
        comboLine.Properties.Items.Add(myRecordset.Fields("Name").Value)
        arrayStaffID.Add(myRecordset.Fields("STAFFID").Value)
        myRecordset.MoveNext()
      End While
    End If
    myRecordset.Close()

    ' For an existing record, the label shows the role and the start date in that role. When no
    ' role start date is stored, it falls back to the employment start date. Mid keeps at most the
    ' first ten characters of the returned text.
    If Not blnNew Then
      sRole = FixNull(GetDataField("s3STAFF", "ROLE", "STAFFID='" & Replace(myStaffID.ToString, "'", "''") & "'"))
      If sRole <> "" Then
        lblStartTitle.Text = "Start Date As " & sRole.ToString
        sStartDateRole = GetDataField("agHRSTAFFDETAIL", "dSTARTROLE", "sSTAFFID='" & Replace(myStaffID.ToString, "'", "''") & "'")
        If sStartDateRole <> "" Then
          lblStartTitleDate.Text = Mid(sStartDateRole, 1, 10)
        Else
          lblStartTitleDate.Text = Mid(GetDataField("agHRSTAFFDETAIL", "dSTART", "sSTAFFID='" & Replace(myStaffID.ToString, "'", "''") & "'"), 1, 10)
        End If
      Else
        lblStartTitle.Text = ""
        lblStartTitleDate.Text = ""
      End If
    Else
      ' For a new record, the start date defaults to the current date and time.
      txtStartDate.Text = Now
      lblStartTitle.Text = ""
      lblStartTitleDate.Text = ""
    End If

    ' Both panels are docked to fill, so whichever one is visible takes the whole area. The form
    ' opens in the view panel with the edit panel hidden.
    scrollView.Visible = True
    scrollView.Dock = DockStyle.Fill
    scrollEdit.Visible = False
    scrollEdit.Dock = DockStyle.Fill
    CalcRateOfPay()
    blnLoading = False
  End Sub  'LoadForm

  ''' <summary>
  ''' Outlet names go into comboOutlet in name order, and arrOutlet keeps each outlet's SYSID and
  ''' name at the matching index.
  ''' </summary>
  Private Sub PopRetailOutlets()

    'Now populate the outlets combo box
    mySQLString = "SELECT SYSID,NAME FROM s3SALESOUTLETS" & _
                  " ORDER BY NAME"
    Dim tblOutlets As New ADODB.Recordset
    tblOutlets.Open(mySQLString, myDad.myConnection, _
           ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)

    ' ReDim takes an upper bound, so for 3 outlets the array has indexes 0 to 3. The loop below
    ' fills only indexes 0 to RecordCount - 1.
    ReDim arrOutlet(tblOutlets.RecordCount)

    If tblOutlets.RecordCount > 0 Then
      tblOutlets.MoveFirst()

      For iAloop = 0 To (tblOutlets.RecordCount - 1)
        comboOutlet.Properties.Items.Add(tblOutlets.Fields("NAME").Value)
        arrOutlet(iAloop).SYSID = CLng(tblOutlets.Fields("SYSID").Value)
        arrOutlet(iAloop).Name = CStr(tblOutlets.Fields("NAME").Value)
        tblOutlets.MoveNext()
      Next
    End If
    tblOutlets.Close()

  End Sub  'PopRetailOutlets

  ''' <summary>
  ''' Fills a combo with every value of one field from one table, in whatever order the query
  ''' returns them, appending to any existing items. The table and field names are concatenated
  ''' directly into the SQL, and LoadForm passes fixed names.
  ''' </summary>
  Private Sub PopComboList(ByVal myCombo As DevExpress.XtraEditors.ComboBoxEdit, _
                           ByVal myTable As String, ByVal myField As String)

    Dim myRecordSet As New ADODB.Recordset

    Dim sSQL As String = "SELECT " & myField & " FROM " & myTable


    myRecordSet.Open(sSQL, myDad.myConnection, _
                 ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)
    If myRecordSet.RecordCount > 0 Then
      myRecordSet.MoveFirst()
      While Not myRecordSet.EOF
        myCombo.Properties.Items.Add(myRecordSet.Fields(myField).Value)
        myRecordSet.MoveNext()
      End While

    End If
    myRecordSet.Close()
  End Sub  'PopComboList

	''' <summary>
	''' Replaces day-header captions with weekday names. The first two characters of the caption are
	''' read as a day number, so "01" is drawn as Monday through "07" as Sunday. This mapping is
	''' fixed and only matches the real weekday when the displayed dates' leading digits line up
	''' that way.
	''' </summary>
	Private Sub schedStaffHours_CustomDrawDayHeader(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.CustomDrawObjectEventArgs) Handles schedStaffHours.CustomDrawDayHeader
		Dim header As DayHeader = CType(e.ObjectInfo, DayHeader)
		Dim dtHeaderDay As String = Mid(header.Caption.ToString, 1, 2)
		' The fill is inset by 2 pixels on every side so the header's own border stays visible.
		Dim newRect As Rectangle = Rectangle.Inflate(e.Bounds, -2, -2)

		' Start and end colours are both BackColor, so this gradient paints a solid fill in the
		' form's background colour.
		Using headerBrush As New LinearGradientBrush(e.Bounds, BackColor, BackColor, LinearGradientMode.Vertical)
			e.Cache.FillRectangle(headerBrush, newRect)
		End Using

		' Any other leading digits, such as "08", leave Handled False, so the default header is
		' drawn on top of the fill already painted.
		Select Case dtHeaderDay
			Case "01"
				e.Cache.DrawString("Monday", header.Appearance.HeaderCaption.Font, Brushes.Black, newRect, header.Appearance.HeaderCaption.GetStringFormat)
				e.Handled = True
			Case "02"
				e.Cache.DrawString("Tuesday", header.Appearance.HeaderCaption.Font, Brushes.Black, newRect, header.Appearance.HeaderCaption.GetStringFormat)
				e.Handled = True
			Case "03"
				e.Cache.DrawString("Wednesday", header.Appearance.HeaderCaption.Font, Brushes.Black, newRect, header.Appearance.HeaderCaption.GetStringFormat)
				e.Handled = True
			Case "04"
				e.Cache.DrawString("Thursday", header.Appearance.HeaderCaption.Font, Brushes.Black, newRect, header.Appearance.HeaderCaption.GetStringFormat)
				e.Handled = True
			Case "05"
				e.Cache.DrawString("Friday", header.Appearance.HeaderCaption.Font, Brushes.Black, newRect, header.Appearance.HeaderCaption.GetStringFormat)
				e.Handled = True
			Case "06"
				e.Cache.DrawString("Saturday", header.Appearance.HeaderCaption.Font, Brushes.Black, newRect, header.Appearance.HeaderCaption.GetStringFormat)
				e.Handled = True
			Case "07"
				e.Cache.DrawString("Sunday", header.Appearance.HeaderCaption.Font, Brushes.Black, newRect, header.Appearance.HeaderCaption.GetStringFormat)
				e.Handled = True
		End Select

	End Sub 'schedStaffHours_CustomDrawDayHeader


End Class
