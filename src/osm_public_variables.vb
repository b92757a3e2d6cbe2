Public Class osm_public_variables
    ' The program's data folder; frm_Main's Load sets it.
    Public Shared APPLICATION_XML_FILE_PATH As String
    ' "DEBUG" turns on the log lines that callers guard with it.
    Public Shared LOG_LEVEL As String = "INFO"
    ' Put around each part of the generated command line.
    Public Shared input_must_be_enclosed_in_quotes As String = """"
    Public Shared USER_PROFILE_NAME As String = Environment.UserName
End Class
