Imports Engine_PCDLRN

''' <summary>
''' The licence result that frmHaupt_Load reads from the licence library.
''' </summary>
Module modEngine
    Public LicenseValid As License.LicenseInformations
End Module
