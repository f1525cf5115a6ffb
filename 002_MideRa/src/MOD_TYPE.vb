''' <summary>
''' Holds the program's shared state as module-level globals: folders, old and new version strings
''' with their flags, login and site credentials, first-server settings kept in 1stinfo.xml, and the
''' signed-in user and companies. It also defines record structures for production plans and
''' results, shipment plans and results, and invoice headers, lines and receipts, with a working
''' global for most of them. Every structure field is a String, so dates, quantities and prices
''' travel as text and are converted by the code that uses them.
''' </summary>
Module MOD_TYPE

    Public xLocal_FOLDER As String = "c:\RALVATRO\TradeNet"
    ''' <summary>
    ''' Declared without As, so its type is Object; it holds the base download address.
    ''' </summary>
    Public xDownUrl = "http://updates.example:7878/common/DownLoad"
    Public newVer_SYSTEM As String
    Public newVer_EXE As String
    Public newVer_ETC As String

    Public xChkUp_SYSTEM As Boolean = False
    Public xChkUp_EXE As Boolean = False
    Public xChkUp_ETC As Boolean = False

    Public oldVer_SYSTEM As String
    Public oldVer_EXE As String
    Public oldVer_ETC As String

    ''' <summary>
    ''' ReadOldVerXML fills oldPgVer from VER.xml, or sets it to an empty string when that file is
    ''' missing.
    ''' </summary>
    Public oldPgVer As String
    Public newPgVer As String

    Public xUserSite As String
    Public xUserID As String
    Public xUserPW As String
    Public xSiteServer As String
    Public xSiteDB As String
    Public xSiteID As String
    Public xSitePW As String

    ''' <summary>
    ''' x1stServer, x1stDB, x1stID and x1stPW are loaded by Read1stInfoXML and saved by
    ''' CreateXml1stInfo; the ID and password are held decoded here and encoded only when written.
    ''' </summary>
    Public x1stServer As String
    ''' <summary>
    ''' Set to the same value as x1stServer on load, so it still holds the file's server after
    ''' x1stServer is changed.
    ''' </summary>
    Public x1stServerOLD As String
    Public x1stDB As String
    Public x1stID As String
    Public x1stPW As String
    Public x1stDBPORT As String

    ''' <summary>
    ''' These four also round-trip through 1stinfo.xml as COMPANYIDOUT, COMPANYID, USERID and
    ''' CONTYPE.
    ''' </summary>
    Public x1stCompanyIDout As String
    Public x1stCompanyID As String
    Public x1stUSERID As String
    Public x1stCONTYPE As String

    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until it is assigned or ReDim'd.
    ''' </summary>
    Public x_user_Clist() As TYPE_USER_COMPANY_LIST
    Public x_user_now_company As TYPE_USER_COMPANY_LIST


    Public xRunPg As String
    ''' <summary>
    ''' CreateXmlVer writes this value into the PGVER element of VER.xml.
    ''' </summary>
    Public xPgVer As String
    ''' <summary>
    ''' Folder for VER.xml and the default 1stinfo.xml; both XML writers create it before opening
    ''' their files.
    ''' </summary>
    Public xRunFolder As String
    Public xLoginEXE As String
    Public xSiteFolderSYSTEM As String
    Public xSiteFolderEXE As String
    Public xSiteFolderETC As String
    Public xSiteDownServer As String
    Public xUpdateRunServer As String

    Public xLoginPC As String
    Public xMyPCName As String

    Public x_user As TYPE_USER

    Public xPP As TYPE_ProdPlan  '생산계획
    Public xProd As TYPE_Prod  '생산실적 
    Public xProd2 As TYPE_Prod2  '생산실적 2표
    Public xOP As TYPE_OutPlan  '출하계획
    Public xOUT As TYPE_OUT  '출하실적 
    Public xOUT2 As TYPE_OUT2  '출하실적 2표
    Public xTAX_DETAIL As TYPE_TAX_DETAIL  '전자계산서 디테일
    Public xTaxW As TYPE_TAX  '전자계산서 

    '=======================
    ' DB 입력
    '=======================
    Public Function DB_INSERT(ByVal TableName As String) As Boolean
        ' Only shows x_user in a message box. TableName is not read, and since no value is
        ' assigned the function returns False. A structure without its own ToString shows just its
        ' type name.
        MsgBox(x_user.ToString)
    End Function

#Region "TYPE 정의"

    '=====================
    ' User
    '=====================
    Public Structure TYPE_USER
        Dim GP As String             ' 사용자 그룹
        Dim ID As String             ' 사용자 ID
        Dim PW As String             ' 사용자 PW
        Dim name As String           ' 사용자 명
        Dim gpname As String             ' 사용자 그룹 명
    End Structure

    '=====================
    ' Com List
    '=====================
    Public Structure TYPE_USER_COMPANY_LIST
        ''' <summary>
        ''' x_user_Clist holds an array of these, and x_user_now_company holds a single one.
        ''' </summary>
        Dim GP As String             ' 사용자 그룹
        Dim ID As String             ' 사용자 ID
        Dim CID As String
        Dim RIP As String
        Dim DNAME As String
        Dim DID As String
        Dim DPW As String
        Dim PNO As String
        Dim RPORT As String
    End Structure

    '=============================
    ' 생산 계획
    '=============================
    Public Structure TYPE_ProdPlan
        ''' <summary>
        ''' TYPE_Prod, TYPE_Prod2, TYPE_OUT and TYPE_OUT2 also carry a PlanKey field.
        ''' </summary>
        Dim PlanKey As String
        Dim PDATE As String    '일자 
        Dim SEQ As String      '순번  
        Dim ODNO As String     '주문번호 
        Dim MKIND As String    '제품분류 
        Dim MACHINE As String  '생산설비 
        Dim UNIT As String     '단위 
        Dim QTY As String      '생산량 
        Dim ETC1 As String     '비고1 
        Dim ETC2 As String     '비고2 

    End Structure

    '=============================
    ' 생산 실적
    '=============================
    Public Structure TYPE_Prod
        Dim ProdKey As String
        Dim PDATE As String  '일자 
        Dim SEQ As String    '순번   
        Dim PTIME As String   '시간 
        Dim ODNO As String   '주문번호 
        Dim PUNIT As String  '단위 
        Dim PQTY As String   '생산량 
        Dim MKIND As String  '제품분류 
        Dim MACHINE As String '생산설비
        Dim PlanKey As String
        Dim ETC1 As String   '비고1 
        Dim ETC2 As String   '비고2 
    End Structure

    '=============================
    ' 생산 실적 2 표
    '=============================
    Public Structure TYPE_Prod2
        ''' <summary>
        ''' Holds every TYPE_Prod field, in a different order, plus sel1, sel2, site, gsite, bsite,
        ''' GOODS and REMARK.
        ''' </summary>
        Dim ProdKey As String
        Dim sel1 As String
        Dim sel2 As String
        Dim PDATE As String  '일자 
        Dim PTIME As String   '시간 
        Dim SEQ As String    '순번   
        Dim ODNO As String   '주문번호 
        Dim site As String
        Dim gsite As String
        Dim bsite As String
        Dim GOODS As String
        Dim PUNIT As String  '단위 
        Dim PQTY As String   '생산량 
        Dim MKIND As String  '제품분류 
        Dim MACHINE As String '생산설비
        Dim PlanKey As String
        Dim REMARK As String
        Dim ETC1 As String   '비고1 
        Dim ETC2 As String   '비고2 
    End Structure


    '=============================
    ' 출하 계획
    '=============================
    Public Structure TYPE_OutPlan
        Dim OutPlanKey As String
        Dim ODATE As String   '일자 
        Dim SEQ As String     '순번  
        Dim ODNO As String    '주문번호 
        Dim NSITE As String   '거래처 
        Dim UNIT As String   '단위 
        Dim QTY As String     '출하량 
        Dim ETC1 As String    '비고1 
        Dim ETC2 As String    '비고2 
    End Structure


    '=============================
    ' 출하 실적
    '=============================
    Public Structure TYPE_OUT
        Dim OutKey As String
        Dim ODATE As String    '일자 
        Dim SEQ As String    '순번   
        Dim OTIME As String   '시간 
        Dim ODNO As String   '주문번호 
        Dim OUNIT As String  '단위 
        Dim OQTY As String   '출하량 
        Dim NSITE As String   '거래처 
        Dim PlanKey As String
        Dim PlanSeq As String
        Dim RTNO As String
        Dim ETC1 As String    '비고1 
        Dim ETC2 As String    '비고2 
    End Structure


    '=============================
    ' 출하 실적 2표
    '=============================
    Public Structure TYPE_OUT2
        ''' <summary>
        ''' Holds every TYPE_OUT field plus SITE, GSITE, GOODS, OPRICE, RTREMARK, RTKIND, TAXKEY and
        ''' REMARK; TAXKEY has the same name as the key field of the invoice structures.
        ''' </summary>
        Dim OutKey As String
        Dim ODATE As String    '일자 
        Dim OTIME As String   '시간 
        Dim SEQ As String    '순번   
        Dim ODNO As String   '주문번호 
        Dim SITE As String
        Dim GSITE As String
        Dim NSITE As String   '거래처 
        Dim GOODS As String
        Dim OUNIT As String  '단위 
        Dim OQTY As String   '출하량 
        Dim OPRICE As String
        Dim PlanKey As String
        Dim PlanSeq As String
        Dim RTNO As String
        Dim RTREMARK As String
        Dim RTKIND As String
        Dim TAXKEY As String
        Dim REMARK As String
        Dim ETC1 As String    '비고1 
        Dim ETC2 As String    '비고2 
    End Structure


    '=================================================================================================
    '전자계산서 관련
    '=================================================================================================
    '=============================
    ' 전자계산서
    '=============================
    Public Structure TYPE_TAX
        ''' <summary>
        ''' TAXKEY is also a field of TYPE_TAX_DETAIL, TYPE_TAX_RECV and TYPE_OUT2. The date is held
        ''' both as TDATE and as separate YEAR1, MON1 and DAY1 strings.
        ''' </summary>
        Dim TAXKEY As String
        Dim SS2_SEND As String
        Dim SS2_RECV As String
        Dim GUN As String
        Dim HO As String
        Dim NO1 As String
        Dim NO2 As String
        Dim TDATE As String
        Dim YEAR1 As String
        Dim MON1 As String
        Dim DAY1 As String
        Dim ETC1 As String
        Dim ETC2 As String
    End Structure

    '=============================
    ' 전자계산서 디테일
    '=============================
    Public Structure TYPE_TAX_DETAIL
        ''' <summary>
        ''' Each line has its own TAXDETAILKEY plus TAXKEY and OUTKEY fields named like the keys of
        ''' TYPE_TAX and TYPE_OUT; QTY, PRICE, AMOUNT and TAX are all text.
        ''' </summary>
        Dim TAXDETAILKEY As String
        Dim TAXKEY As String
        Dim SEL As String
        Dim SEQ As String
        Dim YEAR1 As String
        Dim MON1 As String
        Dim DAY1 As String
        Dim GOODS As String
        Dim UNIT As String
        Dim QTY As String
        Dim PRICE As String
        Dim AMOUNT As String
        Dim TAX As String
        Dim OUTKEY As String
        Dim ETC1 As String
        Dim ETC2 As String
    End Structure

    '=============================
    ' 전자계산서 입금 리스트
    '=============================
    Public Structure TYPE_TAX_RECV
        ''' <summary>
        ''' Follows the same pattern: its own TAXRECVKEY plus a TAXKEY field, with RAMOUNT kept as
        ''' text.
        ''' </summary>
        Dim TAXRECVKEY As String
        Dim TAXKEY As String
        Dim RDATE As String
        Dim RAMOUNT As String
        Dim REMARK As String
        Dim RSITE As String
        Dim RSITE2 As String
        Dim ETC1 As String
        Dim ETC2 As String
    End Structure
#End Region

End Module
