''' <summary>Customer job roles (frmCustRole), opened for a customer from the customers screen (frmCusts).</summary>
Public Class CustRoleTests

    ''' <summary>
    ''' Customers Acme (40, two addresses, one for delivery) and Beta (41); types Builder (1) and
    ''' Retail (2); staff Ann Able (51), Bob Baker (52) and disabled Dee Dunn (54) with this user,
    ''' Cal Cole (53) with none; roles Designer (61) and Fitter (62); postcodes in areas AB, BD, LS;
    ''' Ann's default Designer for Builders in LS (escalation Bob), and Bob as Acme's Fitter.
    ''' </summary>
    Private Sub MakeRows()
        Db.EnsureUser()
        If Db.Scalar("SELECT to_regclass('agcuststaffassign')::text") Is DBNull.Value Then Db.DropDatabase() : Db.EnsureUser()
        For Each t As String In {"agjobroles", "agcuststaffdefault", "agcuststaffassign", "s3audit", "s3customer", "s3customeraddresses", "s3customertypes", "s3staff", "s3ukpost"}
            Db.Exec("DELETE FROM " & t)
        Next
        Db.Exec("INSERT INTO s3customertypes (sysid, description) VALUES (1, 'Builder'), (2, 'Retail')")
        Db.Exec("INSERT INTO s3customer (sysid, accountno, name) VALUES (40, 'ACME01', 'Acme Kitchens'), (41, 'BETA01', 'Beta Homes')")
        Db.Exec("INSERT INTO s3customeraddresses (sysid, customerid, address1, address2, address3, postcode, delivery) VALUES (1, 40, '1 High St', '', 'Leeds', 'LS1 1AA', 'Y'), (2, 40, 'Depot', '', 'Bradford', 'BD1 1CC', 'N'), (3, 41, '9 Low Rd', '', 'Aberdeen', 'AB1 1DD', 'Y')")
        Db.Exec("INSERT INTO s3staff (staffid, sysid, userid, forename, surname, enabled) VALUES ('CR51', 51, 1, 'Ann', 'Able', true), ('CR52', 52, 1, 'Bob', 'Baker', true), ('CR53', 53, NULL, 'Cal', 'Cole', true), ('CR54', 54, 1, 'Dee', 'Dunn', false)")
        Db.Exec("INSERT INTO agjobroles (sysjobroles, sjobrole, stasktype) VALUES (61, 'Designer', 'Sales'), (62, 'Fitter', 'Install')")
        Db.Exec("INSERT INTO s3ukpost (pcd) VALUES ('LS1 1AA'), ('LS2 2BB'), ('BD1 1CC'), ('AB1 1DD')")
        Db.Exec("INSERT INTO agcuststaffdefault (sysid, icustid, iroleid, staffid, escstaffid, icusttype, sarea) VALUES (71, 0, 61, 51, 52, 1, 'LS')")
        Db.Exec("INSERT INTO agcuststaffassign (sysid, icustid, iroleid, staffid, escstaffid) VALUES (81, 40, 62, 52, 51)")
    End Sub

    ''' <summary>Opens the customers from the navigation bar, focuses the customer on that row and opens its job roles.</summary>
    Private Function OpenRoles(ByVal myMain As frmBellerophon, ByVal iRow As Integer) As frmCustRole
        Dim myItem = myMain.nbcMain.Controls.OfType(Of DevExpress.XtraNavBar.NavBarItem).First(Function(i) i.Caption = "Customers")
        myMain.OpenScreen(myItem.Tag)
        UI.Pump()
        Dim myCusts As frmCusts = myMain.PanelControl1.Controls.OfType(Of frmCusts).Single
        myCusts.gridviewCusts.FocusedRowHandle = iRow
        myCusts.bttnRoles.PerformClick()
        UI.Pump()
        Return Application.OpenForms.OfType(Of frmCustRole).Single
    End Function

    Private Function Texts(ByVal myItems As IEnumerable) As String
        Return String.Join("|", myItems.Cast(Of Object).Select(Function(o) o.ToString))
    End Function

    Private Function Column(ByVal myView As DevExpress.XtraGrid.Views.Grid.GridView, ByVal sField As String) As String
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
        Assert.Equal("Ann Able", Column(f.gridviewStaff, "Staff Name"))
        Assert.Equal("Designer:Bob Baker:Builder", Column(f.gridviewRoles, "Job Role") & ":" & Column(f.gridviewRoles, "Escalation Staff Member") & ":" & Column(f.gridviewRoles, "Customer Type"))
        Assert.Equal("Designer:Sales:Ann Able:Bob Baker", Column(f.grdViewRoles, "Job Role") & ":" & Column(f.grdViewRoles, "Task Type") & ":" & Column(f.grdViewRoles, "Default Assignee") & ":" & Column(f.grdViewRoles, "Default Escalation"))
        Assert.Equal("ACME01 : Acme Kitchens - 1 High St  Leeds, LS1 1AA", Texts(f.lsbCustName.Items))
        UI.CloseMain(myMain)
    End Sub
End Class
