'One account window's own state (UserFrm.OL).
Public Structure usertype
    ''' <summary>
    ''' Matched against the status grid's row text and passed to tallenix.exe as its argument.
    ''' </summary>
    Public name As String
    Public id As String
    Public pass As String
    Public job As String
    Public towho As String
    Public bdwork As String
    Public TextMsg As String
    ''' <summary>
    ''' Seconds until the next script line is due; scheduleEvent shows a negative value as zero.
    ''' </summary>
    Public timeout As Long
    Public mydown As Long
    Public jobcont As Long
    Public inroom As String
    Public say_timeout As Long
    Public ttnew As Long
    ''' <summary>
    ''' Counted up toward hua_times; the garden's remaining seconds are hua_times minus this.
    ''' </summary>
    Public hua_time_cont As Long
    Public hua_times As Long
    Public Says_show As Boolean
    Public Wait As Boolean
    Public AUTOPK As Boolean
    Public ACT_to_me As Boolean
    Public use_login_actt As Boolean
    Public chatshow_work As Boolean
    Public http_writeto_file As Boolean
    Public say_sendto_chat As Boolean
    Public shuaxunbaoka As Boolean
    Public zhonghua As Boolean
    Public jian_xiantian As Boolean
    Public jian_hudei As Boolean
    Public Say_timeout_lock As Object
    Public SayLimit As SayType
End Structure
