''' <summary>
''' Loads a language list and keyed UI strings from an XML language file and applies them to Windows
''' Forms controls by their Tag values. InitLanguageSupport must run first to fill Languages.
''' SetLanguageFromFile then picks ActiveLanguage from that array and rebuilds the LangTexts
''' collection for one language code. GetNLSString looks keys up in that collection.
''' TranslateControl walks a control tree recursively, choosing what to do by runtime type name and
''' writing translated text into Text or tooltips. GetNLSStrings is the entry point for a whole
''' form, and RemoveAmpersAnd strips "&amp;" markers.
''' </summary>
Module LanguageSupport

    ''' <summary>
    ''' Fallback stored when a language element has no dimid attribute or one that does not parse as
    ''' an integer; the Short literal &amp;HFFFFS has the value -1, which is what lands in the
    ''' Integer field.
    ''' </summary>
    Public Const CONST_DIMID_DEFAULT As Short = &HFFFFS
    Public Const CONST_LCID_DEFAULT As Short = 1033
    ''' <summary>
    ''' One entry per language element of the file; lcid is what SetLanguageFromFile matches
    ''' against, and code links the language to the locale elements holding its strings.
    ''' </summary>
    Public Structure TLanguage
        Dim lcid As Integer  ' Language ID: German, ...
        Dim dimid As Integer    ' Language ID for Sub-Languages 
        Dim code As String   ' Language code: en, de, fr, ...
        Dim text As String   ' Language as text: Deutsch, English, ...
    End Structure
    ' Language Parameter
    Public LanguagesCount As Integer
    ''' <summary>
    ''' Sized and filled by InitLanguageSupport in document order; it stays Nothing until then, and
    ''' SetLanguageFromFile then fails through its exception handler.
    ''' </summary>
    Public Languages() As TLanguage
    ''' <summary>
    ''' Set by SetLanguageFromFile to the last Languages entry whose lcid matches; it is left
    ''' unchanged when none matches.
    ''' </summary>
    Public ActiveLanguage As TLanguage = New TLanguage

    ' Languages used in structure
    Dim LangTexts As Collection


    ''' <summary>
    ''' Reads every languages/language element into Languages and returns True. Each element is
    ''' expected to have lcid and code attributes, an optional dimid, and the display name as
    ''' element text. It returns False when the file has no such element, and also after a message
    ''' box when anything throws, such as a missing file, bad XML or a non-numeric lcid.
    ''' </summary>
    Function InitLanguageSupport(ByVal valFileName As String) As Boolean

        Dim iLangIndex As Integer = 0
        Dim sLanguageList_XPATH As String
        Dim g_dmDoc As System.Xml.XPath.XPathDocument
        Dim g_dmNav As System.Xml.XPath.XPathNavigator
        Dim g_dmNodes As System.Xml.XPath.XPathNodeIterator

        Try
            ' read NLS XML file
            g_dmDoc = New System.Xml.XPath.XPathDocument(valFileName)
            g_dmNav = g_dmDoc.CreateNavigator
            'Initialise Languages
            sLanguageList_XPATH = "//languages/language"
            g_dmNodes = g_dmNav.Select(sLanguageList_XPATH)
            ' Returning here comes before the ReDim, so an earlier list in Languages is kept.
            If g_dmNodes.Count = 0 Then
                Return False
            End If
            ' ReDim without Preserve discards any earlier list; Count equals the number of nodes
            ' MoveNext visits below.
            ReDim Languages(g_dmNodes.Count - 1)

            ' Language List
            For iLangIndex = 0 To (g_dmNodes.Count - 1)
                ' The iterator starts before the first node, so MoveNext is needed before Current
                ' is valid. The lcid attribute below is converted implicitly from a string, so a
                ' non-numeric value throws into the Catch.
                g_dmNodes.MoveNext()
                'Get language
                Languages(iLangIndex).lcid = g_dmNodes.Current.GetAttribute("lcid", "")
                'Get language code
                Languages(iLangIndex).code = g_dmNodes.Current.GetAttribute("code", "")
                'Get language text
                Languages(iLangIndex).text = g_dmNodes.Current.ToString
                'Default SubLaguage ID
                If Not Integer.TryParse(g_dmNodes.Current.GetAttribute("dimid", ""), Languages(iLangIndex).dimid) Then
                    ' A missing dimid attribute reads as an empty string, and dimid="abc" also
                    ' fails TryParse; both get the fallback constant.
                    Languages(iLangIndex).dimid = CONST_DIMID_DEFAULT
                End If
            Next

        Catch ex As Exception
            MsgBox("Error during Language support initialization!" + vbNewLine + ex.Message)
            ' Exit Function returns the default False; Languages may already hold the entries read
            ' before the failure.
            Exit Function
        End Try
        Return True
    End Function

    Function IsLanguageAvailable(ByVal valFileName As String, ByVal valLangID As String) As Boolean

        Dim sLanguageList_XPATH As String
        Dim g_dmDoc As System.Xml.XPath.XPathDocument
        Dim g_dmNav As System.Xml.XPath.XPathNavigator
        Dim g_dmNodes As System.Xml.XPath.XPathNodeIterator

        Try
            ' read NLS XML file
            g_dmDoc = New System.Xml.XPath.XPathDocument(valFileName)
            g_dmNav = g_dmDoc.CreateNavigator

            'Initialise Languages
            sLanguageList_XPATH = "//languages/language[@lcid='" + valLangID + "']/@code"
            g_dmNodes = g_dmNav.Select(sLanguageList_XPATH)
            If g_dmNodes.Count = 0 Then
                Return False
            End If

        Catch ex As Exception
            MsgBox("Error during Language support operation!" + vbNewLine + ex.Message)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Makes valLangID the active language and reloads the string table. It needs Languages filled
    ''' by InitLanguageSupport and a valLangID that CInt accepts; otherwise it lands in the Catch
    ''' and returns False. The language code used is looked up again in the file, not taken from
    ''' Languages.
    ''' </summary>
    Function SetLanguageFromFile(ByVal valFileName As String, ByVal valLangID As String) As Boolean

        Dim sKey As String = ""
        Dim iFilesIndex As Integer
        Dim sSelect_XPATH As String
        Dim g_dmDoc As System.Xml.XPath.XPathDocument
        Dim g_dmNav As System.Xml.XPath.XPathNavigator
        Dim g_dmNodes As System.Xml.XPath.XPathNodeIterator

        Try
            Dim language As TLanguage
            'Set Active Language
            For Each language In Languages
                ' There is no Exit For, so with duplicate lcids the last match wins.
                If language.lcid = CInt(valLangID) Then
                    ActiveLanguage = language
                End If
            Next
            ' read NLS XML file
            g_dmDoc = New System.Xml.XPath.XPathDocument(valFileName)
            g_dmNav = g_dmDoc.CreateNavigator

            'Initialise Language Sring Table: get language code
            sSelect_XPATH = "//languages/language[@lcid='" + valLangID + "']/@code"
            g_dmNodes = g_dmNav.Select(sSelect_XPATH)
            ' An lcid missing from the file stops here before LangTexts is replaced, so the old
            ' table stays in use, though ActiveLanguage may already have changed above.
            If g_dmNodes.Count = 0 Then
                MsgBox("Illegal language id!")
                Return False
            End If

            ' get locale string table
            g_dmNodes.MoveNext()
            ' Only the first matching code is used. Each locale element with that code is one
            ' translation, and its parent element carries the key. For example, a parent with
            ' key="BTN_OK" holding <locale code="en">OK</locale> stores "OK" under BTN_OK when
            ' code is en.
            sSelect_XPATH = "//locale[@code='" + g_dmNodes.Current.ToString + "']"
            g_dmNodes = g_dmNav.Select(sSelect_XPATH)

            'Clear language Text Table
            LangTexts = New Collection

            ' Load all strings from language file
            For iFilesIndex = 0 To (g_dmNodes.Count - 1)
                ' Current.ToString gives the locale node's text, which becomes the stored string.
                g_dmNodes.MoveNext()
                ' get language text key
                sSelect_XPATH = "../@key"
                ' SelectSingleNode returns Nothing when the parent has no key attribute; the
                ' ToString below then throws, and the error message shows the key from the
                ' previous entry.
                Dim g_dmKey As System.Xml.XPath.XPathNavigator = g_dmNodes.Current.SelectSingleNode(sSelect_XPATH)
                ' Collection keys compare without regard to case, so a repeated key makes Add
                ' throw. The Catch then names that key, and entries added before it stay in
                ' LangTexts.
                sKey = g_dmKey.ToString

                ' add to collection
                LangTexts.Add(g_dmNodes.Current.ToString, sKey)
            Next

        Catch ex As Exception
            ' sKey is empty if the failure happened before the loop.
            MsgBox("Error during Language support initialization!" + vbNewLine + ex.Message + vbNewLine + sKey)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns the loaded text for valKey. If the key is absent, or no table is loaded yet, it
    ''' returns "#" plus the key (e.g. "#BTN_SAVE"), so untranslated entries stay visible.
    ''' </summary>
    Function GetNLSString(ByVal valKey As String) As String

        Dim sText As String = ""

        Try
            sText = LangTexts.Item(valKey).ToString
        Catch ex As Exception
            sText = "#" & valKey
        End Try
        Return sText
    End Function


    ' -------------------------------------------------------------------------
    Sub TranslateControl(ByVal valObj As Object, Optional ByVal valTooltip As ToolTip = Nothing)
        ' Dispatch uses the runtime class name from TypeName. A derived class with a different
        ' name matches no Case and only gets its context menu translated at the end. The Tag holds
        ' the lookup key, and containers recurse into their children, passing the same tooltip
        ' object down. Cases with empty bodies do nothing.
        Dim type As String = TypeName(valObj)
        Dim iIndex As Integer
        Dim iSubIndex As Integer

        Select Case type
            Case "MenuStrip"
                With DirectCast(valObj, MenuStrip)
                    If .Items.Count > 0 Then
                        For iIndex = 0 To .Items.Count - 1
                            If Not .Items.Item(iIndex).Tag Is Nothing Then
                                ' A top-level item's Text comes from its Tag whatever the item
                                ' type, so a top-level ToolStripButton gets Text here instead of
                                ' the tooltip set by the ToolStripButton case.
                                .Items.Item(iIndex).Text = GetNLSString(.Items.Item(iIndex).Tag.ToString)
                            End If
                            ' Top-level menu items are handled here rather than through the
                            ' ToolStripMenuItem case. Other top-level items have no drop-down.
                            Dim oItem As ToolStripMenuItem = TryCast(.Items.Item(iIndex), ToolStripMenuItem)
                            If oItem IsNot Nothing AndAlso oItem.DropDownItems.Count > 0 Then
                                For iSubIndex = 0 To oItem.DropDownItems.Count - 1
                                    TranslateControl(oItem.DropDownItems.Item(iSubIndex), valTooltip)
                                Next
                            End If
                        Next iIndex
                    End If
                End With

            Case "ContextMenuStrip"
                With DirectCast(valObj, ContextMenuStrip)
                    If .Items.Count > 0 Then
                        For iIndex = 0 To .Items.Count - 1
                            ' Each item goes through the dispatch, so separators fall into their
                            ' empty case and menu items recurse into their drop-downs.
                            TranslateControl(.Items.Item(iIndex), valTooltip)
                        Next
                    End If
                End With

            Case "ToolStripMenuItem"
                With DirectCast(valObj, ToolStripMenuItem)
                    If Not .Tag Is Nothing Then
                        .Text = GetNLSString(.Tag.ToString)
                    End If
                    If .DropDownItems.Count > 0 Then
                        For iSubIndex = 0 To .DropDownItems.Count - 1
                            TranslateControl(.DropDownItems.Item(iSubIndex), valTooltip)
                        Next
                    End If
                End With

            Case "ToolStripSeparator"

            Case "ToolStrip"
                With DirectCast(valObj, ToolStrip)
                    ' Analog MenuStrip - Menüpaare
                    If Not .Tag Is Nothing Then
                        ' The strip's own Text comes from its Tag; each item is then dispatched by
                        ' its type.
                        .Text = GetNLSString(.Tag.ToString)
                    End If
                    ' Einzelne Menüs translatieren
                    If .Items.Count > 0 Then
                        For iSubIndex = 0 To .Items.Count - 1
                            TranslateControl(.Items.Item(iSubIndex), valTooltip)
                        Next
                    End If
                End With

            Case "ToolStripButton"
                With DirectCast(valObj, ToolStripButton)
                    ' Tooltip für Buttons aus Tag
                    If Not .Tag Is Nothing Then
                        ' For toolbar buttons the Tag feeds only the tooltip, with every ampersand
                        ' removed, e.g. "&Open" becomes "Open".
                        .ToolTipText = RemoveAmpersAnd(GetNLSString(.Tag.ToString))
                    End If
                End With

            Case "StatusStrip"

            Case "GroupBox"
                With DirectCast(valObj, GroupBox)
                    ' Titel des GroupBox
                    If Not .Tag Is Nothing Then
                        ' An empty Tag leaves the caption alone here, while the Button and
                        ' RadioButton cases look it up anyway.
                        If .Tag.ToString.Length > 0 Then
                            .Text = GetNLSString(.Tag.ToString)
                        End If
                    End If
                    For Each o As Object In .Controls
                        Call TranslateControl(o, valTooltip)
                    Next
                End With
            Case "Panel"
                With DirectCast(valObj, Panel)
                    ' bei Bedarf können im Panel angeordnete 
                    ' Controls übersetzt werden
                    For Each o As Object In .Controls
                        Call TranslateControl(o, valTooltip)
                    Next
                End With
            Case "TabControl"
                With DirectCast(valObj, TabControl)
                    ' alle TabPages durchlaufen
                    For Each oPage As TabPage In .TabPages
                        ' Each page sets its own caption and walks its controls in the TabPage
                        ' case.
                        Call TranslateControl(oPage, valTooltip)
                    Next
                End With
            Case "TabPage"
                With DirectCast(valObj, TabPage)
                    If Not .Tag Is Nothing Then
                        .Text = GetNLSString(.Tag.ToString)
                    End If
                    For Each o As Object In .Controls
                        Call TranslateControl(o, valTooltip)
                    Next
                End With
            Case "Label"
                With DirectCast(valObj, Label)
                    If Not .Tag Is Nothing Then
                        If .Tag.ToString.Length > 0 Then
                            ' A Tag starting with "$" names a tooltip key: Tag "$HINT" sets the
                            ' tooltip from key HINT and leaves Text unchanged. If no ToolTip was
                            ' passed, nothing happens. Any other Tag replaces Text.
                            If .Tag.ToString.Substring(0, 1) = "$" Then
                                ' tooltip
                                If Not valTooltip Is Nothing Then
                                    valTooltip.SetToolTip(DirectCast(valObj, Control), _
                                    GetNLSString(.Tag.ToString.Substring(1)))
                                End If
                            Else
                                .Text = GetNLSString(.Tag.ToString)
                            End If
                        End If
                    End If
                End With
            Case "TextBox"
                With DirectCast(valObj, TextBox)
                    If Not .Tag Is Nothing Then
                        If .Tag.ToString.Length > 0 Then
                            ' Same "$" tooltip rule as for Label.
                            If .Tag.ToString.Substring(0, 1) = "$" Then
                                ' tooltip
                                If Not valTooltip Is Nothing Then
                                    valTooltip.SetToolTip(DirectCast(valObj, Control), _
                                    GetNLSString(.Tag.ToString.Substring(1)))
                                End If
                            Else
                                .Text = GetNLSString(.Tag.ToString)
                            End If
                        End If
                    End If
                End With
            Case "Button"
                With DirectCast(valObj, Button)
                    If Not .Tag Is Nothing Then
                        ' No empty-Tag check, unlike Label or GroupBox.
                        .Text = GetNLSString(.Tag.ToString)
                    End If
                End With

            Case "RadioButton"
                With DirectCast(valObj, RadioButton)
                    If Not .Tag Is Nothing Then
                        .Text = GetNLSString(.Tag.ToString)
                    End If
                End With

            Case "MaskedTextBox"
                With DirectCast(valObj, MaskedTextBox)
                    If Not .Tag Is Nothing Then
                        .Text = GetNLSString(.Tag.ToString)
                    End If
                End With

            ' MDI child forms are not walked from here.
            Case "MdiClient"

                ' This layout panel is generated and wdont contain tags. 
                ' But the child controls may have tags which need to be translated.
            Case "TableLayoutPanel"
                With DirectCast(valObj, TableLayoutPanel)
                    For Each o As Object In .Controls
                        Call TranslateControl(o, valTooltip)
                    Next
                End With

                ' Used to replace the ToolStripPanels of a Formular 
            Case "ToolStripContainer"
                With DirectCast(valObj, ToolStripContainer)
                    ' All four edge panels and the content panel are dispatched. The
                    ' ToolStripPanel and ToolStripContentPanel cases then walk their Controls,
                    ' which is how strips docked in the container get translated.
                    TranslateControl(.LeftToolStripPanel, valTooltip)
                    TranslateControl(.RightToolStripPanel, valTooltip)
                    TranslateControl(.TopToolStripPanel, valTooltip)
                    TranslateControl(.BottomToolStripPanel, valTooltip)
                    TranslateControl(.ContentPanel, valTooltip)
                End With

            Case "ToolStripContentPanel"
                With DirectCast(valObj, ToolStripContentPanel)
                    For Each o As Object In .Controls
                        Call TranslateControl(o, valTooltip)
                    Next
                End With

            Case "ToolStripSplitButton"
                With DirectCast(valObj, ToolStripSplitButton)
                    If Not .Tag Is Nothing Then
                        .Text = GetNLSString(.Tag.ToString)
                    End If
                    ' Drop-down items are dispatched the same way as menu items.
                    For Each o As Object In .DropDownItems
                        TranslateControl(o, valTooltip)
                    Next
                End With

            Case "ToolStripPanel"
                With DirectCast(valObj, ToolStripPanel)
                    For Each o As Object In .Controls
                        Call TranslateControl(o, valTooltip)
                    Next
                End With

            Case "SplitContainer"
                With DirectCast(valObj, SplitContainer)
                    ' Both halves are SplitterPanel instances, handled by the case below.
                    TranslateControl(.Panel1, valTooltip)
                    TranslateControl(.Panel2, valTooltip)
                End With

            Case "SplitterPanel"
                With DirectCast(valObj, SplitterPanel)
                    For Each o As Object In .Controls
                        TranslateControl(o, valTooltip)
                    Next
                End With

            Case "RichTextBox"
                With DirectCast(valObj, RichTextBox)
                    If Not .Tag Is Nothing Then
                        If .Tag.ToString.Length > 0 Then
                            .Text = GetNLSString(.Tag.ToString)
                        End If
                    End If
                End With

            Case "CheckBox"
                With DirectCast(valObj, CheckBox)
                    If Not .Tag Is Nothing Then
                        If .Tag.ToString.Length > 0 Then
                            .Text = GetNLSString(.Tag.ToString)
                        End If
                    End If
                End With

            Case "ComboBox"
                With DirectCast(valObj, ComboBox)
                    If Not .Tag Is Nothing Then
                        If .Tag.ToString.Length > 0 Then
                            ' For a ComboBox this sets the edit text, not the item list.
                            .Text = GetNLSString(.Tag.ToString)
                        End If
                    End If
                End With

                ' SPY color and other components - just ignore
            Case "TreeView", _
                "Splitter", _
                "TrackBar", _
                "DataGridView", _
                "ListBox", _
                "ListView"

            Case "ProgressBar"

            Case "AxTerminalCtrl"

            Case "AxLCDCtrlImp"

            Case "PictureBox"

            Case "ShapeContainer"

                '// Master Simulator GUI components
            Case "SBMasterView"
            Case "SBActuatorView"
            Case "MBMasterView"
            Case "MBActuatorView"
            Case "MBMasterstationView"
        End Select
        ' Context Menus
        If TypeOf valObj Is Control Then
            ' This runs after the Select for every Control, including types with an empty case or
            ' no case, so an attached ContextMenuStrip is translated through its own case.
            Dim oControl As Control = DirectCast(valObj, Control)
            If Not oControl.ContextMenuStrip Is Nothing Then
                TranslateControl(oControl.ContextMenuStrip, valTooltip)
            End If
        End If
    End Sub

    ' -------------------------------------------------------------------------
    Sub GetNLSStrings(ByRef valForm As Form, Optional ByRef valTooltip As ToolTip = Nothing)
        ' Read language strings for form controls
        On Error Resume Next

        ' Form caption
        valForm.Text = RemoveAmpersAnd(GetNLSString(valForm.Tag.ToString))

        ' Because of On Error Resume Next, a form with no Tag skips the caption and carries on. An
        ' exception while translating one control resumes at the next statement, so the loop moves
        ' to the next control and leaves the rest of that subtree untranslated.
        For Each oControl As Control In valForm.Controls
            Call TranslateControl(oControl, valTooltip)
        Next
        Exit Sub

    End Sub

    ''' <summary>
    ''' Each pass finds the first "&amp;" and joins the parts before and after it, so every
    ''' ampersand goes, doubled ones included. For example, "A&amp;&amp;B" becomes "A&amp;B" and
    ''' then "AB", and "&amp;File" becomes "File". A string without "&amp;" comes back unchanged.
    ''' </summary>
    Function RemoveAmpersAnd(ByVal s As String) As String
        ' Remove all "&" - chars from text 
        Dim k As Integer
        Do While InStr(1, s, "&", CompareMethod.Binary) > 0
            k = InStr(1, s, "&", CompareMethod.Binary)
            s = Left(s, k - 1) + Right(s, Len(s) - k)
        Loop
        Return s
    End Function

End Module
