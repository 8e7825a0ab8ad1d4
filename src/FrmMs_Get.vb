''' <summary>
''' Holds the shared database connection for callers that expect it here; mFrmSK3003 assigns it
''' on load.
''' </summary>
Public Class FrmMs_Get
    Inherits System.Windows.Forms.Form

    Public mcnnMate As System.Data.OracleClient.OracleConnection

End Class
