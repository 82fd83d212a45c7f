Imports System.Xml
Imports SperryShared
Imports System.Collections.Specialized

''' <summary>
''' Reads the help desk XML as a flat list of siblings under AvailableSubjectsList, where order
''' defines the hierarchy. Each Subtype belongs to the Subject before it, and each Category to the
''' Subtype before it. Example: Subject A, Subtype S1, Category C1, Category C2, Subtype S2, Subject
''' B gives subtypes S1 and S2 for A, and categories C1 and C2 for A/S1.
''' </summary>
Public Class CHelpDeskTypes

    Private m_section As String = "HelpDeskEmailTemplates"

    'hold all the Xml to make life easier
    Dim m_xml As XmlDocument

    Private m_subjectList As StringCollection
    Private m_subtypeList As StringCollection
    Private m_categories As StringCollection
    ''' <summary>
    ''' Initializes this class by locating and reading the XML file, storing it, and parsing it.
    ''' </summary>
    ''' <returns>Boolean value if the file was found and loaded properly.</returns>
    ''' <remarks>Call this before calling the various Get methods.</remarks>
    Public Function InitializeXML() As Boolean
        On Error GoTo modErr
        Dim strFile As String
        'set the default return
        InitializeXML = False

        strFile = CYSUtil.YSUtil_GetAppDataFolder() & "HelpDeskEmailSubjects.xml"

        'fetch settings
        Dim DataSource As String
        DataSource = GetSetting(CYSUtil.YSUtil_GetAppTitle, m_section, "SubjectsXMLFile", strFile)

        If DataSource <> "" Then
            'read the XML
            WriteToLog("InitializeXML", "Fetching file from " & DataSource)

            Dim sr As New System.IO.StreamReader(DataSource)
            Dim xmlData As String = sr.ReadToEnd
            sr.Close()

            'Read, store, and do a partial parse of the XML.
            m_xml = New XmlDocument
            m_xml.XmlResolver = Nothing
            ' The file is read into a string first and parsed with LoadXml; with no resolver,
            ' external DTDs and entities are not fetched.
            m_xml.LoadXml(xmlData)

            InitializeXML = True
            WriteToLog("InitializeXML", "Read settings successfully: " & InitializeXML)

        Else
            'No need to do anything.
        End If


        Exit Function

modErr:
        CYSUtil.YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "InitializeXML")
        Exit Function
    End Function

    ''' <summary>
    ''' Built once and cached, so later calls return the same collection, even after InitializeXML
    ''' reloads the file. Returns Nothing on error, and the next call builds it again.
    ''' </summary>
    Public Function GetSubjects() As StringCollection
        On Error GoTo modErr
        Dim childNode As XmlNode
        GetSubjects = Nothing
        Dim i, lowBound, highBound As Integer
        Dim line As Integer

        If m_subjectList Is Nothing Then
            m_subjectList = New StringCollection
            line = 10
            Dim found As XmlNodeList = m_xml.GetElementsByTagName("AvailableSubjectsList")
            line = 12
            Dim element As XmlNode = found.Item(0)
            line = 14
            highBound = element.ChildNodes.Count
            line = 16
            lowBound = 1
            ' The counter is 1-based and the index is i - 1, e.g. three child nodes are read at
            ' indexes 0 to 2.
            For i = lowBound To highBound
                line = 18
                childNode = element.ChildNodes.Item(i - 1)
                If childNode.Name = "Subject" Then
                    line = 20
                    m_subjectList.Add(StripXML(childNode.InnerText))
                End If
            Next i

        End If
        Return m_subjectList

modErr:
        m_subjectList = Nothing
        CYSUtil.YSUtil_MsgBox("Error occurred at line " & line & ".  Reason: " & Err.Description, , m_section & ".GetSubjects")
        Exit Function
    End Function

    ''' <summary>
    ''' Returns the subtypes that follow the first Subject whose text equals forSubject, up to the
    ''' next Subject; Category nodes in between are skipped. An unknown subject gives an empty list;
    ''' an error gives Nothing.
    ''' </summary>
    Public Function GetSubtypes(ByVal forSubject As String) As StringCollection
        On Error GoTo modErr
        Dim childNode As XmlNode
        GetSubtypes = Nothing

        Dim currentSubject As String
        Dim i, lowBound, highBound As Integer

        Dim thisSubtype As String
        Dim theList As New StringCollection
        Dim line As Integer = 10
        Dim found As XmlNodeList = m_xml.GetElementsByTagName("AvailableSubjectsList")
        line = 12
        Dim element As XmlNode = found.Item(0)
        line = 14
        highBound = element.ChildNodes.Count
        line = 16
        lowBound = 1
        For i = lowBound To highBound
            line = 18
            childNode = element.ChildNodes.Item(i - 1)
            If childNode.Name = "Subject" Then
                line = 20
                currentSubject = StripXML(childNode.InnerText)
                If currentSubject = forSubject Then

                    ' Starts at the sibling right after the matched Subject, which is index i.
                    For intSubjItem As Integer = i + 1 To highBound
                        'this for loop runs through all the values for a particular subject until we get a value that doesn't come in another subtype OR another subject comes up
                        childNode = element.ChildNodes.Item(intSubjItem - 1)

                        If childNode.Name = "Subtype" Then
                            thisSubtype = StripXML(childNode.InnerText)
                            theList.Add(thisSubtype)

                        ElseIf childNode.Name = "Subject" Then
                            Exit For
                        End If

                    Next

                    ' Later Subjects with the same text are ignored.
                    Exit For

                End If
            End If
        Next i


        Return theList

modErr:
        CYSUtil.YSUtil_MsgBox("Error occurred at line " & line & ".  Reason: " & Err.Description, , m_section & ".GetSubtypes")
        Exit Function
    End Function


    ''' <summary>
    ''' Finds the first matching Subject, then the first matching Subtype under it, and collects the
    ''' Category nodes up to the next Subtype or Subject. An unknown subject or subtype gives an
    ''' empty list; an error gives Nothing.
    ''' </summary>
    Public Function GetCategories(ByVal forSubject As String, ByVal forSubtype As String) As StringCollection
        On Error GoTo modErr
        Dim childNode As XmlNode
        GetCategories = Nothing
        Dim theList As New StringCollection
        Dim currentSubject As String
        Dim currentSubtype As String
        Dim i, lowBound, highBound As Integer
        Dim line As Integer = 10
        Dim found As XmlNodeList = m_xml.GetElementsByTagName("AvailableSubjectsList")
        line = 12
        Dim element As XmlNode = found.Item(0)
        line = 14
        highBound = element.ChildNodes.Count
        line = 16
        lowBound = 1
        For i = lowBound To highBound
            line = 18
            childNode = element.ChildNodes.Item(i - 1)
            If childNode.Name = "Subject" Then
                line = 20

                currentSubject = StripXML(childNode.InnerText)
                If currentSubject = forSubject Then
                    'go to the right subtype, then start loading categories
                    For intSubjItem As Integer = i + 1 To highBound
                        'this for loop runs through all the values for a particular subject until we get a value that doesn't come in another subtype OR another subject comes up
                        childNode = element.ChildNodes.Item(intSubjItem - 1)

                        If childNode.Name = "Subtype" Then
                            currentSubtype = StripXML(childNode.InnerText)
                            If currentSubtype = forSubtype Then

                                'Found the subtype tag with the subject we want.  Now load content until we hit another subtype or subject.

                                For cats As Integer = intSubjItem + 1 To highBound
                                    childNode = element.ChildNodes.Item(cats - 1)
                                    'Now load all the categoryes.  Stop if the subtype or subjectcomes in:
                                    If childNode.Name = "Category" Then
                                        theList.Add(StripXML(childNode.InnerText))
                                    ElseIf childNode.Name = "Subtype" Then
                                        Exit For
                                    ElseIf childNode.Name = "Subject" Then
                                        Exit For
                                    End If
                                Next
                                ' Stops after the first matching subtype, so a repeated subtype
                                ' name under the same subject adds nothing more.
                                Exit For
                            End If
                        ElseIf childNode.Name = "Subject" Then
                            Exit For
                        End If
                    Next
                    Exit For
                End If
            End If
        Next i
        Return theList

modErr:
        CYSUtil.YSUtil_MsgBox("Error occurred at line " & line & ".  Reason: " & Err.Description, , m_section & ".GetCategories")
        Exit Function
    End Function


    'removes the CDATA tag, which protects text from being interpreted as XML which would get tripped up on special characters like ?
    Private Function StripXML(ByVal childNodeInnerText As String) As String
        Dim strReturn As String
        strReturn = childNodeInnerText
        If strReturn.StartsWith("CDATA[") Then
            strReturn = strReturn.Remove(0, 6)
            strReturn = strReturn.Remove(Len(strReturn) - 1, 1)
        End If
        Return strReturn
    End Function


    Private Sub WriteToLog(ByVal functionName As String, ByVal msg As String)
        Dim aLog As New CLog
        aLog.SaveMessage(m_section, functionName, msg)
        aLog = Nothing
    End Sub

End Class
