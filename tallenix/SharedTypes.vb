'Declarations that lanvidex and tallenix share; lanvidex links this file.
Public Enum Stype_type
    str
    b
    dat
    l
End Enum

Public Enum JhThreadStatus
    jh_Running
    JH_Stop
End Enum

Public Enum JHPK_CMDTYPE
    say
End Enum

Public Enum ListType
    savevalue
    login
End Enum

''' <summary>
''' As a Structure, assignment copies every field, so changing a copy leaves the original unchanged.
''' </summary>
Public Structure Zt_Type
    Public Tl As Long
    Public tl_max As Long
    Public Nl As Long
    Public nl_max As Long
    Public gj As Long
    Public gj_max As Long
    Public fy As Long
    Public fy_max As Long
    Public wg As Long
    Public wg_max As Long
    Public yl As Long
    Public jb As Long
    Public ck As Long
    Public dd As Long
    Public ml As Long
    Public srs As Long
    Public Job As String
    Public mp As String
    Public baowu As String
    Public mf As String
End Structure

Public Structure SayType
    Public saycolor As String
    Public wordcolor As String
End Structure

Public Structure mData_type
    Public rev_st As Boolean
    Public send_st As Boolean
    Public revc As String
    Public Send As String
End Structure

''' <summary>
''' Holds one row of sjjh_func. FuncWorkClass.Load_func fills its fields from ff_url, ff_method,
''' ff_data, ff_referer and ff_keyword, and find returns it by ff_name.
''' </summary>
Public Class FunctypeClass
    ''' <summary>
    ''' Each field starts as an empty string, so an instance made without a table row holds no
    ''' Nothing.
    ''' </summary>
    Public Url As String = ""
    Public Methon As String = ""
    Public data As String = ""
    Public refeter As String = ""
    Public keyword As String = ""
End Class

Public Class hostkeyClassType
    Public Hostkey As String = ""
    Public sname As String = ""
    Public svalue As String = ""
    Public suse As Boolean = False
End Class
