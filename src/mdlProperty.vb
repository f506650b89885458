Module mdlProperty
    ''' <summary>
    ''' Built from the executable's startup folder, so the database is found regardless of the
    ''' current working directory.
    ''' </summary>
    Public MDB_FILE As String = System.Windows.Forms.Application.StartupPath & "\data\data.mdb"
    Public DATA0 As Boolean = False
    ''' <summary>
    ''' These settings start at Nothing or zero until assigned.
    ''' </summary>
    Public MODE_SHOW As String
    Public MODE_NEN As Integer
    Public START_YEAR As Integer
    Public END_YEAR As Integer
    Public AGE_JUNLE As Integer
    Public SELECTED_AREA As Integer
    Public SELECTED_JUNLE As Integer
    Public THING_ONLY As Boolean
End Module
