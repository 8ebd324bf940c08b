Option Strict Off
Imports System.Windows.Forms

''' <summary>
''' Constants and helper objects shared across the whole tool.
''' </summary>
Public Module PublicModule

    Public Const STR_PATH_SERVERNAME As String = "\\FILESERVER.example"

    Public Const STR_REG_LICENSEKEY As String = "5963"
    Public Const INT_REG_LICENSELENGTH As Integer = 14
    Public Const STR_REG_LICENSEADMIN As String = "ADMIN"
    Public Const STR_REG_DATEKEY As String = "5225"
    Public Const INT_REG_DATE As Integer = 15

    Public Const STR_APP_INIFILENAME As String = "ExcelReportMaker.ini"
    Public Const STR_WRD_INIFILENAME As String = "WordGroup.ini"
    Public Const STR_WRD_POINT As String = "^"
    Public Const STR_WRD_RETURN As String = "~"

    Public Const STR_IMAGE_CLOSE16 As String = "imgClose16"
    Public Const STR_IMAGE_OPEN16 As String = "imgOpen16"
    Public Const STR_IMAGE_EXCEL16 As String = "imgExcel16"
    Public Const STR_IMAGE_CLOSE256 As String = "imgClose256"
    Public Const STR_IMAGE_OPEN256 As String = "imgOpen256"
    Public Const STR_IMAGE_EXCEL256 As String = "imgExcel256"

    Public Const STR_TAG_TBL As String = "tbl"
    Public Const STR_TAG_INP As String = "inp"
    Public Const STR_TAG_PARA As String = "para"
    Public Const STR_PARAMETER_MARK As String = "※"

    Public Const STR_GROUP_FIRST As String = ""
    Public Const STR_GROUP_SUM As String = "合計"
    Public Const STR_GROUP_COUNT As String = "件数"
    Public Const STR_GROUP_MAX As String = "最大"
    Public Const STR_GROUP_MIN As String = "最小"

    ''' <summary>
    ''' The type codes are strings, so compare them with text values, not numbers.
    ''' </summary>
    Public Const STR_TYPEKBN_OTHER As String = "0"
    Public Const STR_TYPEKBN_CHAR As String = "1"
    Public Const STR_TYPEKBN_NUMERIC As String = "2"
    Public Const STR_TYPEKBN_DATE As String = "3"
    Public Const STR_TYPEKBN_YESNO As String = "4"

    Public Const STR_SHEET_SYSTEM As String = "system"

    Public Const STR_SECTION_EXCEL As String = "EXCEL"
    Public Const STR_SECTION_DATABASE As String = "DATABASE"
    Public Const STR_SECTION_SQL As String = "SQL"
    Public Const STR_SECTION_JOKEN As String = "JOKEN"
    Public Const STR_SECTION_INPUT As String = "INPUT"
    Public Const STR_SECTION_ROW As String = "ROW"
    Public Const STR_SECTION_POSITION As String = "POSITION"
    Public Const STR_SECTION_GROUPNAME As String = "GROUPNAME"
    Public Const STR_SECTION_MAIN As String = "MAIN"
    Public Const STR_SECTION_SUB1 As String = "SUB1"
    Public Const STR_SECTION_SUB2 As String = "SUB2"

    Public Const INT_COL_SECTION As Integer = 1
    Public Const INT_COL_KEY As Integer = 1
    Public Const INT_COL_VALUE As Integer = 2

    ''' <summary>
    ''' Different sections reuse the same column numbers. Column 2 holds the name in every section.
    ''' </summary>
    Public Const INT_COL_JOKENNAME As Integer = 2
    Public Const INT_COL_JOKENTYPEKBN As Integer = 3

    Public Const INT_COL_POSNAME As Integer = 2
    Public Const INT_COL_POSINDEX As Integer = 3
    Public Const INT_COL_POSTYPEKBN As Integer = 4
    Public Const INT_COL_POSROWSETUP As Integer = 5
    Public Const INT_COL_POSROWINDEX As Integer = 6
    Public Const INT_COL_POSCOLUMNINDEX As Integer = 7
    Public Const INT_COL_POSPAGEKEY As Integer = 8

    Public Const INT_COL_NAME As Integer = 2
    Public Const INT_COL_TYPE As Integer = 3
    Public Const INT_COL_TYPEKBN As Integer = 4
    Public Const INT_COL_LENGTH As Integer = 5
    Public Const INT_COL_OUTPUT As Integer = 6
    Public Const INT_COL_SORTNO As Integer = 7
    Public Const INT_COL_SORT As Integer = 8
    Public Const INT_COL_JOKENMARK1 As Integer = 9
    Public Const INT_COL_JOKENVALUE1 As Integer = 10
    Public Const INT_COL_JOKENMARK2 As Integer = 11
    Public Const INT_COL_JOKENVALUE2 As Integer = 12
    Public Const INT_COL_JOKENMARK3 As Integer = 13
    Public Const INT_COL_JOKENVALUE3 As Integer = 14
    Public Const INT_COL_LINKKEY As Integer = 15
    Public Const INT_COL_COMMENT As Integer = 16

    Public Const INT_COL_TABLENAME As Integer = 2
    Public Const INT_COL_TABLENAMEAS As Integer = 3
    ''' <summary>
    ''' Link columns continue after the comment column (16), so the definition sheet uses columns 1
    ''' to 20.
    ''' </summary>
    Public Const INT_COL_LINKTABLENAME As Integer = 17
    Public Const INT_COL_LINKTABLENAMEAS As Integer = 18
    Public Const INT_COL_LINKCODE As Integer = 19

    ''' <summary>
    ''' Column 20 of a sub-table row holds the highest index of its field rows.
    ''' </summary>
    Public Const INT_COL_MAXARRINDEX As Integer = 20
    ''' <summary>
    ''' 65536 rows is 2^16, the row cap of the .xls format.
    ''' </summary>
    Public Const INT_XLS_MAXROWCOUNT1 As Integer = 65536 'Office2003
    ''' <summary>
    ''' 1048576 rows is 2^20, the row cap of the .xlsx format.
    ''' </summary>
    Public Const INT_XLS_MAXROWCOUNT2 As Integer = 1048576 'Office2010
    ''' <summary>
    ''' These equal Excel's xlShiftDown and xlShiftToRight, the Shift values that Range.Insert
    ''' takes.
    ''' </summary>
    Public Const INT_XLS_DOWN As Integer = -4121
    Public Const INT_XLS_TORIGHT As Integer = -4161


    '********************************************************************************
    'データベース
    '********************************************************************************
    Public clsDb As New DbClass

    '********************************************************************************
    'Excel操作
    '********************************************************************************
    Public clsExcel As New ExcelClass

    '********************************************************************************
    'その他共通
    '********************************************************************************
    Public clsCommon As New CommonClass
    Public clsOutput As New OutputClass
End Module
