Imports System.Xml

''' <summary>
''' Saves and loads two small XML files, each with an APPINFO root: VER.xml holds the program
''' version, and 1stinfo.xml holds the first-server connection and company settings. Each writer
''' copies the current module globals into child elements, and each reader copies them back, so a
''' value survives a restart only if it was set before the matching Create call. The ID and password
''' go through MakeENC on write and MakeDEC on read; every other value is stored as plain text. The
''' 1stinfo.xml writer targets xRunFolder or a given folder, while the reader looks only in
''' Application.StartupPath.
''' </summary>
Module MOD_XML

    '=========================================================================================================
    ' XML  만듦 
    '=============================
    Public Sub CreateXmlVer()
        ' The folder must exist before XmlTextWriter opens the file, or creating the writer fails.
        Call MakeFolderRPT(xRunFolder)

        Dim xmlTextWriter As XmlTextWriter
        ' Any existing VER.xml is overwritten; the file is UTF-8 and starts with the XML
        ' declaration written by WriteStartDocument.
        xmlTextWriter = New XmlTextWriter(xRunFolder + "\VER.xml", System.Text.Encoding.UTF8)

        xmlTextWriter.WriteStartDocument() ' Write XML Corator 

        ' Appinfo 문서 노드 
        xmlTextWriter.WriteStartElement("APPINFO")

        xmlTextWriter.WriteStartElement("PGVER")
        xmlTextWriter.WriteValue(xPgVer)
        xmlTextWriter.WriteEndElement()

        xmlTextWriter.WriteEndElement() ' 문서 노드 

        xmlTextWriter.Close()

    End Sub

    '=========================================================================================================
    ' XML  만듦 1st INFO 
    ' 만들기 
    '=============================
    Public Sub CreateXml1stInfo(Optional ByVal Pt As String = "")
        ' Only xRunFolder is created here, even when Pt names another folder, so Pt must already
        ' exist.
        Call MakeFolderRPT(xRunFolder)

        Dim tPath As String

        If Pt = "" Then
            tPath = xRunFolder + "\1stinfo.xml"
        Else
            tPath = Pt + "\1stinfo.xml"
        End If

        Dim xmlTextWriter As XmlTextWriter
        xmlTextWriter = New XmlTextWriter(tPath, System.Text.Encoding.UTF8)

        xmlTextWriter.WriteStartDocument() ' Write XML Corator 

        ' Appinfo 문서 노드 
        xmlTextWriter.WriteStartElement("APPINFO")

        xmlTextWriter.WriteStartElement("FIRSTSERVER")
        xmlTextWriter.WriteValue(x1stServer)
        xmlTextWriter.WriteEndElement()

        xmlTextWriter.WriteStartElement("FIRSTDB")
        xmlTextWriter.WriteValue(x1stDB)
        xmlTextWriter.WriteEndElement()

        xmlTextWriter.WriteStartElement("FIRSTID")
        xmlTextWriter.WriteValue(MakeENC(x1stID))
        xmlTextWriter.WriteEndElement()

        xmlTextWriter.WriteStartElement("FIRSTPW")
        xmlTextWriter.WriteValue(MakeENC(x1stPW))
        xmlTextWriter.WriteEndElement()

        xmlTextWriter.WriteStartElement("COMPANYIDOUT")
        xmlTextWriter.WriteValue(x1stCompanyIDout)
        xmlTextWriter.WriteEndElement()

        xmlTextWriter.WriteStartElement("COMPANYID")
        xmlTextWriter.WriteValue(x1stCompanyID)
        xmlTextWriter.WriteEndElement()

        xmlTextWriter.WriteStartElement("USERID")
        xmlTextWriter.WriteValue(x1stUSERID)
        xmlTextWriter.WriteEndElement()

        xmlTextWriter.WriteStartElement("CONTYPE")
        xmlTextWriter.WriteValue(x1stCONTYPE)
        xmlTextWriter.WriteEndElement()

        xmlTextWriter.WriteEndElement() ' 문서 노드 

        xmlTextWriter.Close()

    End Sub

    '=============================
    Public Function ReadOldVerXML() As Boolean
        Dim Xdoc As New XmlDocument     '  변수 사용 overview 
        Dim XMLos As XmlNodeList

        ' With no resolver set, Load does not fetch external DTDs or entities the file refers to.
        Xdoc.XmlResolver = Nothing

        ' 1st xml file load    
        If IO.File.Exists(xRunFolder + "\VER.xml") Then
            Xdoc.Load(xRunFolder + "\VER.xml")

            XMLos = Xdoc.GetElementsByTagName("APPINFO")

            ' Reads the PGVER child of the first APPINFO element; a file missing either element
            ' throws here, because nothing in this function catches the error.
            oldPgVer = XMLos(0)("PGVER").InnerText

        Else
            oldPgVer = ""
        End If

        XMLos = Nothing
        Xdoc = Nothing
        Return True

    End Function

    '=============================
    Public Function Read1stInfoXML() As Boolean
        Dim Xdoc As New XmlDocument     '  변수 사용 overview 
        Dim XMLos As XmlNodeList

        Xdoc.XmlResolver = Nothing

        ' 1st xml file load             
        If IO.File.Exists(Application.StartupPath + "\1stinfo.xml") Then
            Xdoc.Load(Application.StartupPath + "\1stinfo.xml")

            XMLos = Xdoc.GetElementsByTagName("APPINFO")       ' Appinfo field 

            ' 처음 서버   
            x1stServerOLD = XMLos(0)("FIRSTSERVER").InnerText
            x1stServer = XMLos(0)("FIRSTSERVER").InnerText

            ' 처음 DB   
            x1stDB = XMLos(0)("FIRSTDB").InnerText

            ' 처음 ID     
            x1stID = MakeDEC(XMLos(0)("FIRSTID").InnerText)

            ' 처음 PW     
            x1stPW = MakeDEC(XMLos(0)("FIRSTPW").InnerText)

            ' 처음 companyidout    
            x1stCompanyIDout = XMLos(0)("COMPANYIDOUT").InnerText

            ' 처음 companyid     
            x1stCompanyID = XMLos(0)("COMPANYID").InnerText

            ' 처음 USERID      
            x1stUSERID = XMLos(0)("USERID").InnerText

            ' 처음 contype     
            x1stCONTYPE = XMLos(0)("CONTYPE").InnerText

        Else
            ' A missing file only shows this message; the globals keep their previous values and
            ' the function still returns True.
            MsgBox("시스템정보가 없습니다. (종료합니다. 관리자에게 문의하세요!)", , "JoinERROR")
        End If

        XMLos = Nothing
        Xdoc = Nothing
        Return True

    End Function

End Module
