Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>The pharmacies and stores (outlets of type P and S).</summary>
    Public Class GeneralStoreBLL

        Public Function GetAllPharmacies() As DataTable
            Return GetTable("SELECT ou_code AS pharmcode, ou_name AS pharmname FROM outlet WHERE ou_type = 'P' ORDER BY ou_code")
        End Function

        Public Function GetAllStores() As DataTable
            Return GetTable("SELECT ou_code AS storecode, ou_name AS storedesc FROM outlet WHERE ou_type = 'S' ORDER BY ou_code")
        End Function

    End Class

    Public Class PatientBLL

        ''' <summary>The patient number as the database keeps it: trimmed, upper case.</summary>
        Public Function PatientNumberConvert(ByVal patientNo As String) As String
            Return patientNo.Trim().ToUpperInvariant()
        End Function

    End Class

    Public Class PharmacyStoreBLL

        ''' <summary>How many month records of the outlet, for the month of the date, have the given status ("O": open).</summary>
        Public Function CheckMonthlyProcessExists(ByVal outletCode As String, ByVal forDate As Date, ByVal status As String) As Integer
            Return CInt(GetValue("SELECT count(*) FROM stock_month WHERE ou_code = @p0" &
                                 " AND smn_month = date_trunc('month', @p1::date) AND smn_status = @p2", outletCode, forDate, status))
        End Function

    End Class

    Public Class MenuBLL

        ''' <summary>The user's menu rows of a module and menu type.</summary>
        Public Function GetUserMenuData(ByVal hoCode As String, ByVal userCode As String, ByVal userName As String,
                                        ByVal moduleCode As String, ByVal menuType As String, ByVal parentMenu As String) As DataTable
            Return GetTable("SELECT m.mnu_name FROM user_menu m JOIN app_user u ON u.us_code = m.us_code" &
                            " WHERE u.ho_code = @p0 AND m.us_code = @p1 AND m.mnu_module = @p2 AND m.mnu_type = @p3" &
                            " ORDER BY m.mnu_name", hoCode, userCode, moduleCode, menuType)
        End Function

    End Class

End Namespace
