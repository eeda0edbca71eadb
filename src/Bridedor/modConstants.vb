Namespace Bridedor
''' <summary>
''' The pieces that modDatabase builds its SQL from, and the database schema.
''' </summary>
Module modConstants

    Public Const gC_SingleSpace As String = " "
    Public Const gC_B As String = ")"
    Public Const C_dBp As String = ")"
    Public Const gC_At1 As String = "@1"
    Public Const gC_At2 As String = "@2"
    ' The parameter names as DBUpdate first quotes them.
    Public Const gC_At1BREAK As String = """@1"""
    Public Const gC_At2BREAK As String = """@2"""
    Public Const gC_Eq As String = "="""
    Public Const gC_Qt As String = """"
    ' DBFormatToSQL stores these characters as the entities after them, DBFormatFromSQL turns them back.
    Public Const gC_SngQuot As String = "'"
    Public Const gC_APOSTROPHE As String = "&#39;"
    Public Const gC_BAR As String = "&#34;"
    Public Const gC_CAR As String = "&#44;"
    ' Tables whose one column has the table's name.
    Public Const gC_apptbl As String = "AppText"
    Public Const gC_apptxt As String = "AppText"
    Public Const gC_LSTDB As String = "LstDB"
    Public Const g_strSQLDatabaseName As String = "tblJobsItems"

    Public Const C_IntegerUpdateApp As String = "Updating the database"
    Public Const C_DBUpdateerror As String = "Database update error: "
    ' The schema version is kept in the database file's user_version.
    Public Const C_gettablecountSQL As String = "PRAGMA user_version"
    Public Const C_settablecountSQL As String = "PRAGMA user_version = "
    Public Const C_VersionOnetoTwoSQL As String = "CREATE TABLE Pins (ID TEXT, Likes INTEGER, Repins INTEGER); CREATE TABLE tblJobs (ID TEXT)"
    Public Const C_VersionTwotoThreeSQL As String = "CREATE TABLE tblJobsItems (tblJobsItems TEXT)"

End Module
End Namespace
