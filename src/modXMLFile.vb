''' <summary>
''' Turns incoming data, either an XML file or a separated string, into a list of Nest values, each
''' a named group of Area name/value pairs, and writes the mapping list back to disk as XML. Both
''' parsers start a new nest when a node name or string part contains APPSettings.NestKnotenName.
''' Both keep a pending CurrentNest and CurrentArea, which are added only when the next nest begins
''' or the input ends. The module-level DataList is replaced on each call and returned. Read
''' failures show a message, append to Debug.txt and return an empty list.
''' </summary>
Module modXMLFile

    ''' <summary>
    ''' Value type: adding a Nest to a list stores a copy, but the copy shares the same Areas list
    ''' object, so each new nest must get its own Areas list.
    ''' </summary>
    Public Structure Nest
        Public Name As String
        Public Areas As List(Of Area)
    End Structure

    Public Structure Area
        Public Name As String
        Public Value As String
    End Structure

    ''' <summary>
    ''' Rebuilt by each parse call; the returned list is this same object.
    ''' </summary>
    Private DataList As List(Of Nest)

    Public Function ValuesFromXMLFile(XMLFileName As String) As List(Of Nest)
        Try
            Dim InNest As Boolean = False
            Dim CurrentNest As New Nest
            Dim CurrentArea As New Area

            System.Threading.Thread.Sleep(500) ' Wartezeit da eben noch geschrieben wird und XMLDatei (noch nicht fertig geschrieben = SchreibSperre)
            If IO.File.Exists(XMLFileName) = True Then
                DataList = New List(Of Nest)
                CurrentNest = New Nest
                CurrentArea = New Area

                Using Reader As New Xml.XmlTextReader(XMLFileName)
                With Reader
                    ' With no resolver, DTDs and external entities referenced by the file are not
                    ' fetched.
                    .XmlResolver = Nothing
                    Do While .Read
                        Select Case .NodeType
                            Case Xml.XmlNodeType.Element
                                ' Inside a nest, any element whose name lacks the nest name starts
                                ' a new area. A pending area that got no text, such as one holding
                                ' only an attribute, is stored first.
                                If (Split(.Name, APPSettings.NestKnotenName).Length <= 1) And InNest = True Then
                                    If (IsNothing(CurrentArea.Name)) = False Then
                                        CurrentNest.Areas.Add(CurrentArea)
                                    End If
                                    ' Assigning Nothing to a structure resets all its fields, so
                                    ' Name and Value start empty.
                                    CurrentArea = Nothing
                                    CurrentArea.Name = .Name
                                End If

                                ' The pending area must be added before CurrentNest is replaced, or
                                ' it would go into the new nest.
                                If Split(.Name, APPSettings.NestKnotenName).Length > 1 Then                               ' NestEinträge
                                    If (IsNothing(CurrentArea.Name)) = False Then
                                        CurrentNest.Areas.Add(CurrentArea)
                                        CurrentArea = Nothing
                                    End If

                                    If (IsNothing(CurrentNest.Name)) = False Then
                                        DataList.Add(CurrentNest)
                                    End If
                                    ' Resetting the nest and giving it a fresh Areas list keeps
                                    ' the nest already stored in DataList from receiving the new
                                    ' nest's areas.
                                    CurrentNest = Nothing
                                    CurrentNest.Name = .Name
                                    CurrentNest.Areas = New List(Of Area)
                                    InNest = True
                                End If


                                If .AttributeCount > 0 Then
                                    ' Each attribute value overwrites the previous one, so only an
                                    ' element's last attribute is kept as the area value.
                                    ' Attributes on the nest element itself are dropped, since
                                    ' that area has no name when the next element arrives.
                                    While .MoveToNextAttribute
                                        CurrentArea.Value = .Value
                                    End While
                                End If
                            Case Xml.XmlNodeType.Text
                                ' Text completes the area at once and resets it, so the following
                                ' element does not add it again. Example with NestKnotenName
                                ' "Nest": <Nest1><A>5</A><B x="7"/></Nest1> gives one nest "Nest1"
                                ' with areas A=5 and B=7, with B added after the loop.
                                If InNest = True Then
                                    CurrentArea.Value = .Value
                                    CurrentNest.Areas.Add(CurrentArea)
                                    CurrentArea = Nothing
                                End If
                            Case Xml.XmlNodeType.Comment

                        End Select
                    Loop

                    ' The last nest has no following nest element to store it, nor its last area,
                    ' so both are added here.
                    If (IsNothing(CurrentNest.Name)) = False Then
                        If (IsNothing(CurrentArea.Name)) = False Then CurrentNest.Areas.Add(CurrentArea)
                        DataList.Add(CurrentNest)
                    End If

                    .Close()
                End With
                End Using
                Return DataList
            Else
                ' A missing file shows a message, sets the status back to connected and returns an
                ' empty list. This runs on the listening thread, whose own frmHaupt default
                ' instance would be a new form, so the open main form is used.
                InfoXMLFileDoesntExist(XMLFileName)
                Dim Haupt As frmHaupt = CType(Application.OpenForms("frmHaupt"), frmHaupt)
                Haupt.TCPIPStatusObject.Text = Haupt.StatusInformations.Conected
            End If
        Catch ex As Exception
            ' Any error while reading gives the message, a debug entry and, through the final
            ' return, an empty list.
            InfoDateoKoennenNichtGelesenWerdenDebugdateiSchreiben(ex.StackTrace)
        End Try
        Return New List(Of Nest)
    End Function

    Public Sub InfoDateoKoennenNichtGelesenWerdenDebugdateiSchreiben(Fehler As String)
        Try
            ' MSGBOX entries 8 and 9 supply the message text and the title.
            MsgBox(Language_Strings_For_KommentareFuerMSGBOX.Item(8), MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, Language_Strings_For_KommentareFuerMSGBOX.Item(9))
            FileOpen(99, APPSettings.FolderAlleUserEinstellungen & "Debug.txt", OpenMode.Append)
            ' Each entry is a header line with date, time, product name and version, followed by
            ' the stack trace passed in.
            PrintLine(99, Format(Today(), "dd.MM.yyyy") & "    " & Format(TimeOfDay(), "HH:mm:ss") & "          " & My.Application.Info.ProductName & "          Version " & My.Application.Info.Version.ToString)
            PrintLine(99, Fehler)
            FileClose(99)
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Public Function ValuesFromString(DataString As String) As List(Of Nest)
        Try
            System.Threading.Thread.Sleep(100) ' Wartezeit da eben noch geschrieben wird und XMLDatei (noch nicht fertig geschrieben = SchreibSperre)
            DataList = New List(Of Nest)
            Dim CurrentNest As New Nest
            Dim CurrentArea As New Area

            ' Example with Separator ";" and NestKnotenName "Nest": "Nest1;10;20;Nest2;30" gives
            ' Nest1 with values 10 and 20 and Nest2 with 30. Areas here get only a Value, never a
            ' Name.
            For i As Integer = 0 To Split(DataString, APPSettings.Separator).Length - 1
                ' The input must start with a nest part. A value before it finds Areas still
                ' Nothing and throws, and the call ends with the error message and an empty list.
                If Split(Split(DataString, APPSettings.Separator)(i), APPSettings.NestKnotenName).Length > 1 Then
                    If (IsNothing(CurrentArea.Value)) = False Then
                        CurrentNest.Areas.Add(CurrentArea)
                        CurrentArea = Nothing
                    End If

                    If (IsNothing(CurrentNest.Name)) = False Then
                        DataList.Add(CurrentNest)
                    End If

                    CurrentNest = New Nest
                    CurrentNest.Name = Split(DataString, APPSettings.Separator)(i)
                    CurrentNest.Areas = New List(Of Area)
                End If

                If Split(Split(DataString, APPSettings.Separator)(i), APPSettings.NestKnotenName).Length <= 1 Then
                    If (IsNothing(CurrentArea.Value)) = False Then
                        CurrentNest.Areas.Add(CurrentArea)
                    End If
                    ' Each value is added at once and then reset, so the pending-area checks find
                    ' nothing left to add.
                    CurrentArea = Nothing
                    CurrentArea.Value = Split(DataString, APPSettings.Separator)(i)
                    CurrentNest.Areas.Add(CurrentArea)
                    CurrentArea = Nothing
                End If
            Next

            ' The last nest is added here because no following nest part stores it.
            If (IsNothing(CurrentNest.Name)) = False Then
                DataList.Add(CurrentNest)
            End If

            Return DataList
        Catch ex As Exception
            InfoDateoKoennenNichtGelesenWerdenDebugdateiSchreiben(ex.StackTrace)
        End Try
        Return New List(Of Nest)
    End Function

    Private Sub InfoXMLFileDoesntExist(XMLFile As String)
        Try
            ' Entry 1 serves as both message and title, with the file name shown in angle brackets
            ' on a new line.
            MsgBox(Language_Strings_For_KommentareFuerMSGBOX(1) & vbLf & "<" & XMLFile & ">", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, Language_Strings_For_KommentareFuerMSGBOX(1))
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

    Public Sub SaveMappingList()
        Try
            Dim NewDocument As Xml.XmlDocument
            NewDocument = New Xml.XmlDocument()
            ' With no root element yet, InsertBefore receives Nothing as its reference node and
            ' appends the declaration, which puts it ahead of the root added next.
            NewDocument.InsertBefore(NewDocument.CreateXmlDeclaration("1.0", "utf-8", Nothing), NewDocument.DocumentElement)            ' Create Document
            NewDocument.AppendChild(NewDocument.CreateElement("ApplicationSettings"))
            Dim MappingElement As Xml.XmlElement = NewDocument.SelectSingleNode("ApplicationSettings").AppendChild(NewDocument.CreateElement("Mapping"))        ' Create Part

            With MappingElement
                If APPSettings.Mapping.Count > 0 Then
                    For i As Integer = 0 To (APPSettings.Mapping.Count - 1)
                        ' Resource and ProgramID are written as flat sibling pairs in Mapping
                        ' order, so readers must pair them by position. An empty mapping still
                        ' writes an empty Mapping element.
                        .AppendChild(NewDocument.CreateElement("Resource")).InnerText = APPSettings.Mapping.Item(i).Resource
                        .AppendChild(NewDocument.CreateElement("ProgramID")).InnerText = APPSettings.Mapping.Item(i).ProgramID
                    Next
                End If
            End With
            ' Save overwrites any earlier file; the content is XML despite the .txt name.
            NewDocument.Save(APPSettings.FolderAlleUserEinstellungen & "MyMappingList.txt")
        Catch ex As Exception
            DebugdateiSchreibenUndSchliessen(ex.StackTrace)
        End Try
    End Sub

End Module
