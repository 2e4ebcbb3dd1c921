Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>One test line of a request, as the page sends it to generate or delete its sample number.</summary>
    Public Class SampleCollectionDto
        ''' <summary>
        ''' The request's serial number, as text. Queries compare it with pr_slno::text or cast it
        ''' with ::integer, so it must hold digits only.
        ''' </summary>
        Public Property BillSlno As String
        Public Property MainPdCode As String
        ''' <summary>
        ''' Nothing is compared as an empty string when lines are looked up or deleted, but is
        ''' stored as given on insert.
        ''' </summary>
        Public Property SubPdCode As String
        ''' <summary>
        ''' The line's item number within the request, as text, matched against prn_itemslno in the
        ''' same way as BillSlno.
        ''' </summary>
        Public Property BillCnt As String
        Public Property SampleNo As String
        Public Property UserCode As String
        Public Property MultiHospitalCode As String
        Public Property OriginalOuCode As String
        Public Property DestinationOutlet As String
        ''' <summary>
        ''' GenerateMutliSampleNumber stores Y when this is Nothing.
        ''' </summary>
        Public Property Marked As String
        Public Property OutsideTest As String
        Public Property OutsideTestRemarks As String
        Public Property UserName As String
        Public Property UserDomainName As String
        Public Property MachineName As String
        Public Property AppName As String
        Public Property Remarks As String
        Public Property PatientName As String
        Public Property PatientID As String
        ''' <summary>
        ''' A Date rather than text. Left unset, it keeps Date's default value, and that value is
        ''' written to sample_deletion.
        ''' </summary>
        Public Property Sampledate As Date
        Public Property SampleName As String
    End Class

    ''' <summary>One barcode label.</summary>
    Public Class SampleCollectionPrintDto
        Public Property Age As String
        Public Property BillType As String
        Public Property Gender As String
        ''' <summary>
        ''' The number of times SaveBarCodeData repeats this label's text. Zero or less gives no
        ''' copy, but the label row is still stored.
        ''' </summary>
        Public Property NoCopy As Integer
        Public Property Ptno As String
        Public Property Ptname As String
        Public Property SampleNo As String
        Public Property Bilno As String
        Public Property UserCode As String
        Public Property PType As String
        Public Property SampleChar As String
        Public Property SampleDate As Date
        Public Property ServiceNo As String
        Public Property DocName As String
        ''' <summary>
        ''' The request serial number, stored as pr_slno in barcode_print.
        ''' </summary>
        Public Property bmcslno As String
        Public Property SampleType As String
    End Class

End Namespace
