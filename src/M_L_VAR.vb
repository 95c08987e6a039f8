''' <summary>
''' Holds program-wide constants and shared state: the SQL timeout and file paths, three-digit keys
''' for common-code groups, session data in Pub and Pub2, shared connections, query strings and
''' datasets, and the _JOB modes read by ISUD_SET. Every member is module-level, so each form reads
''' and overwrites the same instances.
''' </summary>
Module M_L_VAR
    ''' <summary>
    ''' The comment labels this as the SQL command timeout; SqlCommand.CommandTimeout is measured in
    ''' seconds.
    ''' </summary>
    Public Const cTimeout As Integer = 120 '-- SQL Command Timeout
    Public Const cPATH_RPT As String = ".\RPT\" '-- REPORT PATH

    '-- 이미지 파일 경로 (app.config 설정 NET_IMAGE_PATH)
    Public ReadOnly Property cNET_IMAGE_PATH As String
        Get
            ' Reads application settings on every access instead of being fixed at build time.
            Return My.Settings.NET_IMAGE_PATH
        End Get
    End Property
    '-- EDI out 경로
    Public Const cPATH_EDI_QUEUE_IN As String = "C:\Program Files\PeaceEDI\EDIRoot\Queue\IN\"

    '-- 변하는 값이 아님
    Public Const cWDCD As String = "001" '-- 복종
    ''' <summary>
    ''' These keys are unique only within their own group: "003" and "007" appear twice with
    ''' different meanings.
    ''' </summary>
    Public Const cWGCD As String = "003" '-- 직물
    Public Const cBLCD As String = "007" '-- 부속

    Public Const cPTECD As String = "002" '-- 생산구분
    Public Const cSHMCD As String = "003" '-- 선적방법
    Public Const cBNKCD As String = "004" '-- BANK
    Public Const cAPPCD As String = "005" '-- 승인서
    Public Const cCUTCD As String = "006" '-- 출고구분
    Public Const cPTSCD As String = "007" '-- 선사구분
    Public Const cADJCD As String = "008" '-- 출고시 조정구분
    Public Const cNATION As String = "009" '-- NATION COMBO
    Public Const cORIGIN As String = "010" '-- NATION COMBO

    Public Const cACCOUNTSEL As String = "011"
    Public Const cACCOUNTDATE As String = "012" '-- 결산일(매출처)
    Public Const cFABRICMATERIAL As String = "013" '-- 소재
    Public Const cFABRICSTRUCTURE As String = "014" '-- 조직
    Public Const cBRAND As String = "015" '-- BRAND
    Public Const cSEASON As String = "016" '-- SEASON

    '-- 최초 DEFINE 필요 공통코드
    Public Const cPROCD As String = "030"

    Public Const cPOTCD As String = "101" '-- 입고구분
    Public Const cCLSCD As String = "102" '-- 종류
    Public Const cTEAM As String = "103" '-- 주간

    Public Const cPRCCD As String = "201" '-- 가격구분
    Public Const cPCOCD As String = "301" '-- PCO구분
    Public Const cWRHCD As String = "401" '-- 물류창고
    Public Const cYSEL As String = "501" '-- 년도선정

    '-- 기타
    Public Const cGRPCD As String = "991" '-- 모회사 코드
    Public Const cCOMPANY As String = "992" '-- 회사명
    '-- ▲▲▲ 위에 내용은 변경사항 발견 시 수정 필요

    '-- 문서채번키
    Public Const cPeaceNo As String = "702"

    ''' <summary>
    ''' Opacity values range from 0 to 1, so inactive forms are drawn at 80 percent.
    ''' </summary>
    Public Const cActivatedOpacity As Double = 1.0
    Public Const cDeactivateOpacity As Double = 0.8

    Public Const cPrgLimit As Integer = 10000

    Public Structure T01
        ''' <summary>
        ''' In VB a single As String applies to each name in the list, so every field here is a
        ''' String.
        ''' </summary>
        Public SER, CLI, DBS, IDS, PWS, POS As String
        Public FORMID, RPARAMETER As String
        Public SAJ, SAN, JNO, DAT, TIM, NAM, PWD, IPS, GRP, LVL, COMPANY, NAT, XML As String
        Public PeaceNO, PeaceNAME As String
    End Structure

    Public Structure T02
        Public STNO As String
        Public FBNO As String
    End Structure

    ''' <summary>
    ''' One shared instance holds the session values for the whole program.
    ''' </summary>
    Public Pub As T01
    Public Pub2 As T02

    Public cmd As System.Data.SqlClient.SqlCommand
    ''' <summary>
    ''' Both connections exist from module start but are not opened here, while cmd stays Nothing
    ''' until it is assigned.
    ''' </summary>
    Public cn As New System.Data.SqlClient.SqlConnection
    Public cn2 As New System.Data.SqlClient.SqlConnection
    ''' <summary>
    ''' These query strings are shared, so a caller that builds one overwrites any value another
    ''' routine left there.
    ''' </summary>
    Public SQL As String = ""
    Public SQL0 As String = ""
    Public SQL1 As String = ""
    Public SQL2 As String = ""
    Public SQL3 As String = ""
    Public SQL4 As String = ""
    Public SQL5 As String = ""
    Public SQL8 As String = ""
    Public SQL9 As String = ""
    Public SQL88 As String = ""
    Public str_DATE As String = ""
    Public str_DATE_DB As String = ""
    ''' <summary>
    ''' The datasets stay Nothing until a routine assigns them.
    ''' </summary>
    Public DS01, DS02, DS03, DS04, DS05 As System.Data.DataSet

    ' ------------------------------------------------------------------------------
    ' Global structure   : Temp_Area
    ' Description        : Temp_Area에 대한 구조체
    ' ------------------------------------------------------------------------------
    Public Structure Temp_Area
        ' ------------------------------------------------------------------------------
        ' Member Variable(s) Of the Structure
        ' ------------------------------------------------------------------------------
        Public imsi_FILENO As String
        Public imsi_FBNO As String
        Public imsi_CBNO As String
    End Structure
    ' ------------------------------------------------------------------------------
    ' Global Variables 
    ' ------------------------------------------------------------------------------
    Public IMSI_FILENO_KEY() As Temp_Area

    ''' <summary>
    ''' Values 1 to 4 select the ISUD_SET mode; any other value changes only the form title.
    ''' </summary>
    Public Enum _JOB
        INSERT = 1
        SEARCH = 2
        UPDATE = 3
        DELETE = 4
    End Enum
End Module
