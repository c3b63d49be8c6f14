''' <summary>Customer job roles (frmCustRole), opened for a customer from the customers screen (frmCusts).</summary>
Public Class CustRoleTests
    Implements IDisposable

    ''' <summary>The staff made here have this account's user: other screens' tests must not find them.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit makes a new instance for each fact and disposes it afterwards, so this runs after
        ' every test; only staff 51 to 54 go here, while the other tables keep their rows until
        ' the next MakeRows empties them.
        Db.Exec("DELETE FROM s3staff WHERE sysid BETWEEN 51 AND 54")
    End Sub

    ''' <summary>
    ''' Customers Acme (40, two addresses, one for delivery) and Beta (41); types Builder (1) and
    ''' Retail (2); staff Ann Able (51), Bob Baker (52) and disabled Dee Dunn (54) with this user,
    ''' Cal Cole (53) with none; roles Designer (61) and Fitter (62); postcodes in areas AB, BD, LS;
    ''' Ann's default Designer for Builders in LS (escalation Bob), and Bob as Acme's Fitter.
    ''' </summary>
    Private Sub MakeRows()
        Db.EnsureUser()
        ' In PostgreSQL to_regclass gives NULL when no relation of that name exists, so a database
        ' without agcuststaffassign is dropped and EnsureUser is called again before any table is
        ' emptied.
        If Db.Scalar("SELECT to_regclass('agcuststaffassign')::text") Is DBNull.Value Then Db.DropDatabase() : Db.EnsureUser()
        ' Every table the screen reads or writes is emptied, s3audit included, so each test starts
        ' from the same fixed sysids and Audits sees only the rows that test made.
        For Each t As String In {"agjobroles", "agcuststaffdefault", "agcuststaffassign", "s3audit", "s3customer", "s3customeraddresses", "s3customertypes", "s3staff", "s3ukpost"}
            Db.Exec("DELETE FROM " & t)
        Next
        Db.Exec("INSERT INTO s3customertypes (sysid, description) VALUES (1, 'Builder'), (2, 'Retail')")
        Db.Exec("INSERT INTO s3customer (sysid, accountno, name) VALUES (40, 'ACME01', 'Acme Kitchens'), (41, 'BETA01', 'Beta Homes')")
        ' Only customer 40's first address has delivery 'Y'; the first test expects it alone in
        ' the customer list.
        Db.Exec("INSERT INTO s3customeraddresses (sysid, customerid, address1, address2, address3, postcode, delivery) VALUES (1, 40, '1 High St', '', 'Leeds', 'LS1 1AA', 'Y'), (2, 40, 'Depot', '', 'Bradford', 'BD1 1CC', 'N'), (3, 41, '9 Low Rd', '', 'Aberdeen', 'AB1 1DD', 'Y')")
        ' The staff differ on purpose: the role and escalation combos are expected to list 51, 52
        ' and 54 (those with userid 1, disabled 54 included), while the all-staff grid lists 51,
        ' 52 and 53 (the enabled ones, 53 with no user).
        Db.Exec("INSERT INTO s3staff (staffid, sysid, userid, forename, surname, enabled) VALUES ('CR51', 51, 1, 'Ann', 'Able', true), ('CR52', 52, 1, 'Bob', 'Baker', true), ('CR53', 53, NULL, 'Cal', 'Cole', true), ('CR54', 54, 1, 'Dee', 'Dunn', false)")
        Db.Exec("INSERT INTO agjobroles (sysjobroles, sjobrole, stasktype) VALUES (61, 'Designer', 'Sales'), (62, 'Fitter', 'Install')")
        ' Four postcodes give three areas in the area list, AB, BD and LS, with LS1 1AA and LS2
        ' 2BB both counting as LS.
        Db.Exec("INSERT INTO s3ukpost (pcd) VALUES ('LS1 1AA'), ('LS2 2BB'), ('BD1 1CC'), ('AB1 1DD')")
        ' icustid 0 marks a staff default rather than a customer's own assignment, and sarea holds
        ' areas as a comma-separated list, as the later 'BD, LS' rows show.
        Db.Exec("INSERT INTO agcuststaffdefault (sysid, icustid, iroleid, staffid, escstaffid, icusttype, sarea) VALUES (71, 0, 61, 51, 52, 1, 'LS')")
        ' Row 81 makes staff 52 customer 40's Fitter (role 62) with 51 as escalation; several
        ' tests expect this row to be replaced or kept.
        Db.Exec("INSERT INTO agcuststaffassign (sysid, icustid, iroleid, staffid, escstaffid) VALUES (81, 40, 62, 52, 51)")
    End Sub

    ''' <summary>Opens the customers from the navigation bar, focuses the customer on that row and opens its job roles.</summary>
    Private Function OpenRoles(ByVal myMain As frmBellerophon, ByVal iRow As Integer) As frmCustRole
        ' First throws when no navigation item has that caption; the item's Tag is what OpenScreen
        ' receives.
        Dim myItem = myMain.nbcMain.Controls.OfType(Of DevExpress.XtraNavBar.NavBarItem).First(Function(i) i.Caption = "Customers")
        myMain.OpenScreen(myItem.Tag)
        UI.Pump()
        ' Single throws unless exactly one customers screen sits in the panel.
        Dim myCusts As frmCusts = myMain.PanelControl1.Controls.OfType(Of frmCusts).Single
        ' Row 0 is customer 40, as the first test checks through custID.
        myCusts.gridviewCusts.FocusedRowHandle = iRow
        myCusts.bttnRoles.PerformClick()
        UI.Pump()
        ' Last, not Single, so an earlier roles form still open does not make this throw.
        Return Application.OpenForms.OfType(Of frmCustRole).Last
    End Function

    Private Function Texts(ByVal myItems As IEnumerable) As String
        ' Lists are compared in their shown order, joined by |; an empty list gives an empty
        ' string.
        Return String.Join("|", myItems.Cast(Of Object).Select(Function(o) o.ToString))
    End Function

    Private Function Column(ByVal myView As DevExpress.XtraGrid.Views.Grid.GridView, ByVal sField As String) As String
        ' Reads display text, so values are compared as the grid formats them, row by row from 0
        ' to RowCount - 1.
        Return String.Join("|", Enumerable.Range(0, myView.RowCount).Select(Function(i) myView.GetRowCellDisplayText(i, sField)))
    End Function

    <Fact>
    Public Sub OpenForACustomerFillsListsGridsAndDeliveryAddresses()
        MakeRows()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustRole = OpenRoles(myMain, 0)
        Assert.Equal("40", f.myMum.lblSYSID.Text)
        Assert.Equal(40, f.custID)
        Assert.Equal("Ann Able|Bob Baker|Dee Dunn", Texts(f.cmbRoleStaff.Properties.Items))
        Assert.Equal("Ann Able|Bob Baker|Dee Dunn", Texts(f.cbEscStaff.Properties.Items))
        Assert.Equal("Designer|Fitter", Texts(f.lsbRoleName.Items))
        Assert.Equal("Designer|Fitter", Texts(f.cbRoles.Properties.Items))
        Assert.Equal("Builder|Retail", Texts(f.lbCustType.Items))
        Assert.Equal("AB|BD|LS", Texts(Enumerable.Range(0, f.chklstArea.ItemCount).Select(Function(i) f.chklstArea.Items(i))))
        Assert.Equal("Ann Able|Bob Baker|Cal Cole", Column(f.gridviewStaffAll, "Name"))
        ' Only staff with a default (row 71, staff 51) appear in the defaults staff grid.
        Assert.Equal("Ann Able", Column(f.gridviewStaff, "Staff Name"))
        ' The roles grid shows the focused staff member's defaults: row 71 gives Designer,
        ' escalation 52 and type Builder.
        Assert.Equal("Designer:Bob Baker:Builder", Column(f.gridviewRoles, "Job Role") & ":" & Column(f.gridviewRoles, "Escalation Staff Member") & ":" & Column(f.gridviewRoles, "Customer Type"))
        ' Only role 61 has a default, so this grid has one row and Fitter does not appear.
        Assert.Equal("Designer:Sales:Ann Able:Bob Baker", Column(f.grdViewRoles, "Job Role") & ":" & Column(f.grdViewRoles, "Task Type") & ":" & Column(f.grdViewRoles, "Default Assignee") & ":" & Column(f.grdViewRoles, "Default Escalation"))
        ' The double space is the empty address2 between address1 and address3; address 2
        ' (delivery 'N') and customer 41's address are left out.
        Assert.Equal("ACME01 : Acme Kitchens - 1 High St  Leeds, LS1 1AA", Texts(f.lsbCustName.Items))
        UI.CloseMain(myMain)
    End Sub

    ''' <summary>Clicks a control as the user does (the Click event).</summary>
    Private Sub ClickOn(ByVal myControl As Control)
        ' Control.OnClick is protected and only buttons offer PerformClick, so reflection raises
        ' the Click event on the list box and grid that the tests click.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(myControl, {EventArgs.Empty})
        UI.Pump()
    End Sub

    Private Function Audits() As String
        ' Each audit row becomes table:action:recordid in sysid order, so expected strings fix
        ' both the order and the exact casing stored, such as agCUSTSTAFFASSIGN:insert beside
        ' agCustStaffAssign:Delete.
        Return String.Join("|", Db.Rows("SELECT stable, saction, recordid FROM s3audit ORDER BY sysid").Rows.Cast(Of DataRow).Select(Function(r) r(0) & ":" & r(1) & ":" & r(2)))
    End Function

    <Fact>
    Public Sub ClickingARoleShowsItsAssigneeForTheCustomer()
        MakeRows()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustRole = OpenRoles(myMain, 0)
        ' Index 1 is Fitter, the role row 81 gives to staff 52; after setting the index the list
        ' is clicked, and only then are the combos read.
        f.lsbRoleName.SelectedIndex = 1
        ClickOn(f.lsbRoleName)
        ' Fitter already has a holder for customer 40, so the button reads Reassign Role and the
        ' combos show 52 with escalation 51.
        Assert.Equal("Bob Baker:Ann Able:Reassign Role", f.cmbRoleStaff.Text & ":" & f.cmbRoleEscStaff.Text & ":" & f.btnAssignRole.Text)
        f.lsbRoleName.SelectedIndex = 0
        ClickOn(f.lsbRoleName)
        ' Designer has no assignment for customer 40 (row 71 is only a default), so both combos
        ' are empty and the button reads Assign Role.
        Assert.Equal("::Assign Role", f.cmbRoleStaff.Text & ":" & f.cmbRoleEscStaff.Text & ":" & f.btnAssignRole.Text)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub AssignAndReassignARoleForTheCustomerWithAudit()
        MakeRows()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustRole = OpenRoles(myMain, 0)
        f.lsbRoleName.SelectedIndex = 0
        ClickOn(f.lsbRoleName)
        f.cmbRoleStaff.Text = "Ann Able"
        f.cmbRoleEscStaff.Text = "Bob Baker"
        f.btnAssignRole.PerformClick()
        UI.Pump()
        ' The new Designer row for customer 40 is found by its values, since its sysid is not
        ' fixed.
        Dim iNew As Object = Db.Scalar("SELECT sysid FROM agcuststaffassign WHERE icustid = 40 AND iroleid = 61 AND staffid = 51 AND escstaffid = 52")
        Assert.NotNull(iNew)
        Assert.Contains("The role DESIGNER", f.LabelControl4.Text)
        Assert.Contains("has been assigned to ANN ABLE", f.LabelControl4.Text)
        ' Fitter is Bob's for Acme: OK in the box replaces it.
        f.lsbRoleName.SelectedIndex = 1
        ClickOn(f.lsbRoleName)
        f.cmbRoleStaff.Text = "Ann Able"
        f.cmbRoleEscStaff.Text = "Bob Baker"
        ' The answer is queued before the click, because the reassign box comes up during it.
        UI.AnswerBox("OK")
        f.btnAssignRole.PerformClick()
        UI.Pump()
        ' One row remains for role 62: row 81 (staff 52, escalation 51) is gone and the new one
        ' holds 51 and 52.
        Assert.Equal("51:52", String.Join("|", Db.Rows("SELECT staffid, escstaffid FROM agcuststaffassign WHERE icustid = 40 AND iroleid = 62").Rows.Cast(Of DataRow).Select(Function(r) r(0) & ":" & r(1))))
        Dim iFitter As Object = Db.Scalar("SELECT sysid FROM agcuststaffassign WHERE icustid = 40 AND iroleid = 62")
        ' The expected audits are the Designer insert, the delete, recorded with 62 (the role id,
        ' not row 81), and the new Fitter insert.
        Assert.Equal("agCUSTSTAFFASSIGN:insert:" & iNew & "|agCustStaffAssign:Delete:62|agCUSTSTAFFASSIGN:insert:" & iFitter, Audits())
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub SetDefaultsInsertsForNewStaffAndUpdatesExistingWithAudit()
        MakeRows()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustRole = OpenRoles(myMain, 0)
        f.XtraTabControl1.SelectedTabPage = f.XtraTabPage2
        ' Bob and Cal: Fitter for Retail in AB and LS, escalating to Ann.
        f.gridviewStaffAll.SelectRow(1)
        f.gridviewStaffAll.SelectRow(2)
        f.cbRoles.Text = "Fitter"
        f.cbEscStaff.Text = "Ann Able"
        ' Index 1 is Retail, customer type 2.
        f.lbCustType.SelectedIndex = 1
        ' Items 0 and 2 are AB and LS; the saved sarea joins the checked areas in list order with
        ' ', '.
        f.chklstArea.Items(0).CheckState = CheckState.Checked
        f.chklstArea.Items(2).CheckState = CheckState.Checked
        f.Button1.PerformClick()
        UI.Pump()
        ' One new default per selected staff member, each with escalation 51, type 2 and areas
        ' 'AB, LS'.
        Assert.Equal("52:51:2:AB, LS|53:51:2:AB, LS", String.Join("|", Db.Rows("SELECT staffid, escstaffid, icusttype, sarea FROM agcuststaffdefault WHERE icustid = 0 AND iroleid = 62 ORDER BY staffid").Rows.Cast(Of DataRow).Select(Function(r) r(0) & ":" & r(1) & ":" & r(2) & ":" & r(3))))
        ' After saving, the area checks are cleared.
        Assert.Equal(0, f.chklstArea.CheckedItems.Count)
        ' Sorted so the assertion does not depend on row order in the refreshed grid.
        Assert.Equal("Ann Able|Bob Baker|Cal Cole", String.Join("|", Column(f.gridviewStaff, "Staff Name").Split("|"c).OrderBy(Function(s) s)))
        ' Ann's Designer default for Builders: only its escalation (Cal) and areas (BD) change.
        f.gridviewStaffAll.ClearSelection()
        f.gridviewStaffAll.SelectRow(0)
        f.cbRoles.Text = "Designer"
        f.cbEscStaff.Text = "Cal Cole"
        f.lbCustType.SelectedIndex = 0
        ' Item 1 is BD, the only area checked now since the save cleared the rest.
        f.chklstArea.Items(1).CheckState = CheckState.Checked
        f.Button1.PerformClick()
        UI.Pump()
        ' Staff 51 already has a Designer default for Builders (71), so that row is updated in
        ' place: escalation becomes 53 and LS is replaced by BD rather than added to.
        Assert.Equal("53:BD", String.Join("|", Db.Rows("SELECT escstaffid, sarea FROM agcuststaffdefault WHERE sysid = 71").Rows.Cast(Of DataRow).Select(Function(r) r(0) & ":" & r(1))))
        ' Still one default for staff 51, so no second row was inserted.
        Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM agcuststaffdefault WHERE staffid = 51")))
        ' The insert audits are expected in staffid order, 52 then 53, followed by the update of
        ' 71.
        Dim sNew As String = String.Join("|", Db.Rows("SELECT sysid FROM agcuststaffdefault WHERE iroleid = 62 ORDER BY staffid").Rows.Cast(Of DataRow).Select(Function(r) "agcuststaffdefault:insert:" & r(0)))
        Assert.Equal(sNew & "|agcuststaffdefault:update:71", Audits())
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub BrowseEditAndRemoveAStaffMembersDefaults()
        MakeRows()
        ' 72 and 73 give staff 51 two Fitter defaults (Builder escalating to 53, Retail to 52),
        ' and 74 gives 52 a Fitter default for Retail in LS.
        Db.Exec("INSERT INTO agcuststaffdefault (sysid, icustid, iroleid, staffid, escstaffid, icusttype, sarea) VALUES (72, 0, 62, 51, 53, 1, 'AB'), (73, 0, 62, 51, 52, 2, 'AB'), (74, 0, 62, 52, 51, 2, 'LS')")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustRole = OpenRoles(myMain, 0)
        f.XtraTabControl1.SelectedTabPage = f.XtraTabPage2
        ' Staff 52's row is looked up by name rather than assuming the grid order.
        Dim iBob As Integer = Enumerable.Range(0, f.gridviewStaff.RowCount).First(Function(i) f.gridviewStaff.GetRowCellDisplayText(i, "Staff Name") = "Bob Baker")
        f.gridviewStaff.FocusedRowHandle = iBob
        UI.Pump()
        Assert.Equal("Roles Assigned To Bob Baker", f.lblRoleAssigned.Text)
        ' Only row 74 belongs to 52, so there is one Fitter row with escalation 51 and type
        ' Retail.
        Assert.Equal("Fitter:Ann Able:Retail", Column(f.gridviewRoles, "Job Role") & ":" & Column(f.gridviewRoles, "Escalation Staff Member") & ":" & Column(f.gridviewRoles, "Customer Type"))
        ' Ann's Designer default for Builders in BD and LS comes back into the inputs.
        Db.Exec("UPDATE agcuststaffdefault SET sarea = 'BD, LS' WHERE sysid IN (71, 72)")
        ' The defaults staff grid holds just 51 and 52, so 1 - iBob is the other row: 0 gives 1
        ' and 1 gives 0.
        f.gridviewStaff.FocusedRowHandle = 1 - iBob
        UI.Pump()
        f.gridviewRoles.FocusedRowHandle = Enumerable.Range(0, f.gridviewRoles.RowCount).First(Function(i) f.gridviewRoles.GetRowCellDisplayText(i, "Job Role") = "Designer")
        f.bttnEditRole.PerformClick()
        ' Row 71 comes back into the inputs: role 61, escalation 52, type 1 Builder.
        Assert.Equal("Designer:Bob Baker:Builder", f.cbRoles.Text & ":" & f.cbEscStaff.Text & ":" & f.lbCustType.SelectedItem)
        ' The stored 'BD, LS' is split back into two checked areas.
        Assert.Equal("BD|LS", Texts(f.chklstArea.CheckedItems))
        ' Remove takes Ann's Designer default for Builders; her Fitter defaults stay.
        f.bttnRemoveRole.PerformClick()
        ' Row 72 shares 'BD, LS' with the removed 71, so its survival shows removal does not go by
        ' areas alone.
        Assert.Equal("72|73", String.Join("|", Db.Rows("SELECT sysid FROM agcuststaffdefault WHERE staffid = 51 ORDER BY sysid").Rows.Cast(Of DataRow).Select(Function(r) r(0))))
        ' The roles grid is refilled after the removal without a new focus change.
        Assert.Equal("Fitter|Fitter", Column(f.gridviewRoles, "Job Role"))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub ClickingADefaultRoleListsItsCustomerAssignments()
        MakeRows()
        ' Row 82 assigns Designer for customer 41, not the customer opened, to staff 51 with
        ' escalation 52.
        Db.Exec("INSERT INTO agcuststaffassign (sysid, icustid, iroleid, staffid, escstaffid) VALUES (82, 41, 61, 51, 52)")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustRole = OpenRoles(myMain, 0)
        ' Single requires grdRoles to hold exactly one DataGridView; the click picks Designer, the
        ' one role with a default.
        ClickOn(f.grdRoles.Controls.OfType(Of DataGridView).Single)
        Assert.Equal("Customer specific people assigned to Role: Designer", f.lblRoleAssigned.Text)
        ' Customer 41's assignment is listed though customer 40 is open, while row 81 (Fitter) is
        ' not, so the list goes by role across customers.
        Assert.Equal("Designer:Beta Homes:Ann Able:Bob Baker", Column(f.gridviewRoles, "Job Role") & ":" & Column(f.gridviewRoles, "Customer") & ":" & Column(f.gridviewRoles, "Assignee") & ":" & Column(f.gridviewRoles, "Escalation"))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub HoveringAControlShowsItsHelp()
        MakeRows()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustRole = OpenRoles(myMain, 0)
        ' OnMouseHover is protected, so reflection raises MouseHover on the button.
        GetType(Control).GetMethod("OnMouseHover", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.btnAssignRole, {EventArgs.Empty})
        ' The help is expected as the single Label in the main form's message panel.
        Dim myHelp As Label = myMain.MyTopMenu1.pMessages.Controls.OfType(Of Label).Single
        Assert.Equal("Assign Role", myHelp.Text)
        ' The Tag joins the form name and the control name with a dot.
        Assert.Equal("frmCustRole.btnAssignRole", myHelp.Tag)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub CancelKeepsTheAssignmentAndDefaultsNeedASelectedStaffMember()
        MakeRows()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustRole = OpenRoles(myMain, 0)
        ' Fitter again, held by staff 52 for customer 40 through row 81.
        f.lsbRoleName.SelectedIndex = 1
        ClickOn(f.lsbRoleName)
        f.cmbRoleStaff.Text = "Ann Able"
        ' Cancel is queued for the reassign box, so row 81 must stay as it was.
        UI.AnswerBox("Cancel")
        f.btnAssignRole.PerformClick()
        UI.Pump()
        Assert.Equal("81:52:51", String.Join("|", Db.Rows("SELECT sysid, staffid, escstaffid FROM agcuststaffassign").Rows.Cast(Of DataRow).Select(Function(r) r(0) & ":" & r(1) & ":" & r(2))))
        ' No staff row selected: Assign sets no defaults.
        f.XtraTabControl1.SelectedTabPage = f.XtraTabPage2
        f.cbRoles.Text = "Fitter"
        f.cbEscStaff.Text = "Ann Able"
        f.lbCustType.SelectedIndex = 1
        f.Button1.PerformClick()
        UI.Pump()
        ' Only the seeded default 71 remains.
        Assert.Equal("71", String.Join("|", Db.Rows("SELECT sysid FROM agcuststaffdefault").Rows.Cast(Of DataRow).Select(Function(r) r(0))))
        ' Neither the cancelled reassign nor the refused defaults leave an audit row.
        Assert.Equal("", Audits())
        UI.CloseMain(myMain)
    End Sub
End Class
