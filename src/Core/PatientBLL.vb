Namespace Cylaza.Mediware.CAS.Core

    Public Class PatientBLL

        ''' <summary>The stored form of a typed patient ID.</summary>
        Public Function PatientNumberConvert(ByVal typed As String) As String
            Return If(typed, "").Trim.ToUpperInvariant
        End Function

        ''' <summary>The patient's row; the page passes the four other filters empty.</summary>
        Public Function GetPatientById(ByVal ptNo As String, ByVal ParamArray filters() As String) As DataTable
            Return Db.Table("SELECT pt_no, prefix, ptc_name, ptc_sex, ptd_dob, ptc_mobile, ptc_servno, do_code FROM patient WHERE pt_no = @p0", ptNo)
        End Function

    End Class

    Public Class LabResultBLL

        ''' <summary>The hospital's lab outlet, empty when it has none.</summary>
        Public Function GetLabOutLet(ByVal hoCode As String) As String
            Return If(Db.Scalar("SELECT ou_code FROM lab_outlet WHERE ho_code = @p0 ORDER BY ou_code LIMIT 1", hoCode), "").ToString
        End Function

        Public Function GetLabParameter(ByVal hoCode As String, ByVal outlet As String) As LabParameter
            Return New LabParameter With {.GroupwiseView = If(Db.Scalar("SELECT groupwise_view FROM lab_outlet WHERE ho_code = @p0 AND ou_code = @p1", hoCode, outlet), "N").ToString}
        End Function

    End Class

    ''' <summary>A lab outlet's parameters.</summary>
    Public Class LabParameter
        Public Property GroupwiseView As String
    End Class

    ''' <summary>The page only creates it.</summary>
    Public Class SampleCollectionBLL
    End Class

    Public Class AssemblyInfo

        Public Shared Function GetVersionNumber() As String
            Return GetType(AssemblyInfo).Assembly.GetName().Version.ToString
        End Function

    End Class

End Namespace
