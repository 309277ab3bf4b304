' Shared constants: an add-new sentinel string, date and number format strings, an error code, a
' table name and a minimum date value.
Option Strict Off
Option Explicit On 
Module mLib
    Public Const ADD_NEW_ITEM As String = "ZENLETEC_ADDNEW"
    Public Const FORMAT_DATE As String = "MM/dd/yyyy"
    Public Const FORMAT_DATE_TIME As String = "MMMddyyyy hh:mm:ss"
    Public Const FORMAT_NUMBER As String = "######"
    Public Const FORMAT_CURRENTCY As String = "######.00"
    Public Const ZENLETEC_ERR_CODE As Integer = -1
    Public Const TABLE_TheDoiTyGia As String = "DATA_CHTheoDoiTyGia"
    Public Const ZENLETEC_MIN_DATE As Date = #1/1/1900#
End Module
