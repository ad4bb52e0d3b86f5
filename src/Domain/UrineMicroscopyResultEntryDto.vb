Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>One urine microscopy result as the entry screen saves it.</summary>
    Public Class UrineMicroscopyResultEntryDto
        ''' <summary>
        ''' SaveUrineMicroscopyResult inserts the row under this serial and, on update, finds the
        ''' row by it alone.
        ''' </summary>
        Public Property UMR_SerialNo As String
        Public Property UMR_PusCells As String
        Public Property UMR_RBC As String
        Public Property UMR_Epith As String
        Public Property UMR_Crystal As String
        Public Property UMR_Cast As String
        Public Property UMR_Parasite As String
        Public Property UMR_Remarks As String
        Public Property UMR_EnteredBy As String
        Public Property UMR_OutLet As String
        Public Property UMR_EntryDate As DateTime
        ''' <summary>
        ''' Together with UMR_BillNo and UMR_Test, this forms the test line key (bmc_slno, bmc_cnt,
        ''' tsc_pdcodesub).
        ''' </summary>
        Public Property UMR_BillBookNo As String
        Public Property UMR_BillNo As String
        Public Property UMR_User As String
        Public Property UMR_GroupOfTest As String
        Public Property UMR_Test As String
        Public Property UMR_ProvisionalResult As Boolean
        Public Property UMR_HideResult As Boolean
        ''' <summary>
        ''' The save sets this to "T" when the result is stored, or to "C" when the line is already
        ''' verified; in the "C" case ReturnRemark holds the test name.
        ''' </summary>
        Public Property ReturnStatus As String
        Public Property ReturnRemark As String
    End Class
End Namespace
