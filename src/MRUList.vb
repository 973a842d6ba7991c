' Keeps a most-recently-used list of up to five file paths and mirrors it into five submenu items
' under a menu item handed to the constructor. AddNewFile and RemoveFile change the list, then
' performMru rebuilds the submenu so the newest path shows first, with long paths shortened by
' shortUrl to about MruItemLength characters. performMru also copies each shown full path into the
' mruPath fields, and a click on an item raises mru_click with the path stored for that position.
Imports System.ComponentModel

Public Class MruList

    ''' <summary>
    ''' Each mruPath_N holds the full path shown in item N at the last rebuild, item 1 being the
    ''' newest.
    ''' </summary>
    Private mruPath_1 As String
    Private mruPath_2 As String
    Private mruPath_3 As String
    Private mruPath_4 As String
    Private mruPath_5 As String

    ''' <summary>
    ''' Holds paths oldest first and newest last; AddNewFile keeps it at five entries at most.
    ''' </summary>
    Private mruFileList As New ArrayList(5)
    Private mruMaxLen As Integer = 35
    Private components As IContainer

    ''' <summary>
    ''' Read by shortUrl on every rebuild, so a new value shows in the menu only after the next
    ''' AddNewFile or RemoveFile.
    ''' </summary>
    Public Property MruItemLength() As Integer
        Get
            Return mruMaxLen
        End Get
        Set(ByVal Value As Integer)
            mruMaxLen = Value
        End Set
    End Property

    Public ReadOnly Property MruListArray() As ArrayList
        Get
            Return mruFileList
        End Get
    End Property

    Public ReadOnly Property MruPath1() As String
        Get
            Return mruPath_1
        End Get
    End Property

    Public ReadOnly Property MruPath2() As String
        Get
            Return mruPath_2
        End Get
    End Property

    Public ReadOnly Property MruPath3() As String
        Get
            Return mruPath_3
        End Get
    End Property

    Public ReadOnly Property MruPath4() As String
        Get
            Return mruPath_4
        End Get
    End Property

    Public ReadOnly Property MruPath5() As String
        Get
            Return mruPath_5
        End Get
    End Property

    Public ReadOnly Property menuList() As ToolStripMenuItem
        Get
            Return mruMenu
        End Get
    End Property

    ' declaration menu und submenu items
    Private WithEvents mruMenu As ToolStripMenuItem
    Private WithEvents mruItem1 As ToolStripMenuItem
    Private WithEvents mruItem2 As ToolStripMenuItem
    Private WithEvents mruItem3 As ToolStripMenuItem
    Private WithEvents mruItem4 As ToolStripMenuItem
    Private WithEvents mruItem5 As ToolStripMenuItem

    ''' <summary>
    ''' The menu item is stored and filled with five hidden submenu items; it stays disabled until
    ''' the first file is added.
    ''' </summary>
    Public Sub New(ByRef mruMenuItem As ToolStripMenuItem)
        ' set mru Menu
        mruMenu = mruMenuItem
        ' Mru Menüs erzeugen
        InitializeMru()
    End Sub

    Private Sub InitializeMru()

        Me.components = New System.ComponentModel.Container
        mruItem1 = New ToolStripMenuItem
        mruItem2 = New ToolStripMenuItem
        mruItem3 = New ToolStripMenuItem
        mruItem4 = New ToolStripMenuItem
        mruItem5 = New ToolStripMenuItem

        'Mru Items in Mru Menu einbinden
        mruMenu.DropDownItems.Add(mruItem1)
        mruMenu.DropDownItems.Add(mruItem2)
        mruMenu.DropDownItems.Add(mruItem3)
        mruMenu.DropDownItems.Add(mruItem4)
        mruMenu.DropDownItems.Add(mruItem5)
        'deaktiviert und alles hiden
        mruMenu.Enabled = False
        mruItem1.Text = "&1. "
        mruItem1.Visible = False
        mruItem1.Enabled = True

        mruItem2.Text = "&2. "
        mruItem2.Visible = False
        mruItem2.Enabled = True

        mruItem3.Text = "&3. "
        mruItem3.Visible = False
        mruItem3.Enabled = True

        mruItem4.Text = "&4. "
        mruItem4.Visible = False
        mruItem4.Enabled = True

        mruItem5.Text = "&5. "
        mruItem5.Visible = False
        mruItem5.Enabled = True

    End Sub

    ''' <summary>
    ''' A path already in the list is left where it is and the menu is not rebuilt, so adding an old
    ''' file again does not move it to the top. Otherwise, with five entries present, the oldest at
    ''' index 0 is dropped before the new path is appended at the end.
    ''' </summary>
    Public Sub AddNewFile(ByVal newFile As String)

        'dateiname schon drin?
        Dim counter As Integer
        ' wenn datei in der liste ist beenden
        For counter = 0 To mruFileList.Count - 1
            If newFile = mruFileList(counter).ToString Then

                Exit Sub
            End If
        Next


        'List > 4 ? dann remove index 0
        If mruFileList.Count > 4 Then
            mruFileList.RemoveAt(0)
        End If

        mruFileList.Add(newFile)
        'und Menü anzeigen
        performMru()


    End Sub

    ''' <summary>
    ''' Removes only the first matching entry and rebuilds the menu; an unknown name leaves both
    ''' list and menu unchanged.
    ''' </summary>
    Public Sub RemoveFile(ByVal FileName As String)

        Dim counter As Integer

        For counter = 0 To mruFileList.Count - 1
            ' Gefunden, dann entfernen
            If mruFileList(counter).ToString = FileName Then

                mruFileList.RemoveAt(counter)

                'und Menü anzeigen
                performMru()
                Exit Sub
            End If
        Next


    End Sub

    Private Sub performMru()
        'Menüeintrag reset, alle Unterpunkte unsichtbar
        mruItem1.Visible = False
        mruItem2.Visible = False
        mruItem3.Visible = False
        mruItem4.Visible = False
        mruItem5.Visible = False


        'wenn Items in der Liste , dann der Reihenfolge der Liste nach füllen
        If mruFileList.Count > 0 Then

            mruMenu.Enabled = True
            ' counter1 is the menu position and counter2 walks the list from its newest end, so
            ' for a list [A, B, C] item 1 shows C, item 2 shows B and item 3 shows A.
            Dim counter2 As Integer = mruFileList.Count - 1
            Dim counter1 As Integer = 0
            ' Stops after five positions or when the list runs out, whichever comes first; items
            ' past the list's end stay hidden from the reset above.
            Do Until counter1 > 4 Or counter1 > mruFileList.Count - 1
                Select Case counter1
                    Case 0
                        mruItem1.Text = "&1. " + shortUrl(mruFileList(counter2).ToString)
                        mruPath_1 = mruFileList(counter2).ToString
                        mruItem1.Visible = True

                    Case 1
                        mruItem2.Text = "&2. " + shortUrl(mruFileList(counter2).ToString)
                        mruPath_2 = mruFileList(counter2).ToString
                        mruItem2.Visible = True
                    Case 2
                        mruItem3.Text = "&3. " + shortUrl(mruFileList(counter2).ToString)
                        mruPath_3 = mruFileList(counter2).ToString
                        mruItem3.Visible = True
                    Case 3
                        mruItem4.Text = "&4. " + shortUrl(mruFileList(counter2).ToString)
                        mruPath_4 = mruFileList(counter2).ToString
                        mruItem4.Visible = True
                    Case 4
                        mruItem5.Text = "&5. " + shortUrl(mruFileList(counter2).ToString)
                        mruPath_5 = mruFileList(counter2).ToString
                        mruItem5.Visible = True
                End Select
                counter1 += 1
                counter2 -= 1
            Loop
        End If

    End Sub

    ''' <summary>
    ''' Keeps the first quarter and the last three quarters of MruItemLength, each rounded, joined
    ''' by " .. ". With the default 35 that is 9 head and 26 tail characters; a 50-character path
    ''' gives cut_len 15 and becomes 9 + 4 + 26 = 39 characters, while a path of 35 or fewer
    ''' characters is returned unchanged.
    ''' </summary>
    Private Function shortUrl(ByVal mruValue As String) As String

        Dim cut_index, cut_start As Integer
        Dim front_part, tail_part As String

        ' cut_index : length of string after short + ..
        cut_index = Math.Round(mruMaxLen * 0.25, 0)
        ' cut_start : length end of string after short
        cut_start = Math.Round(mruMaxLen * 0.75, 0)

        'cut_len : length of the part that is cut out between head and tail
        Dim cut_len As Integer = mruValue.Length - cut_start - cut_index

        ' Only paths longer than cut_index + cut_start are cut, so head and tail never overlap.
        If cut_len > 0 Then
            'tail of string
            tail_part = mruValue.Substring(mruValue.Length - cut_start)

            'head of string
            front_part = mruValue.Substring(0, cut_index)
            'all togehter
            Return front_part + " .. " + tail_part

        Else
            Return mruValue

        End If


    End Function

    'mru Menü liste, über Public Event eine Weiterverarbeitung
    Public Event mru_click(ByVal mruPath As String)

    ''' <summary>
    ''' Each handler sends the full path of its position, not the shortened menu text, to
    ''' subscribers of mru_click.
    ''' </summary>
    Private Sub mruItem1_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mruItem1.Click
        RaiseEvent mru_click(MruPath1)
    End Sub

    Private Sub mruItem2_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mruItem2.Click
        RaiseEvent mru_click(MruPath2)
    End Sub

    Private Sub mruitem3_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mruItem3.Click
        RaiseEvent mru_click(MruPath3)
    End Sub

    Private Sub mruItem4_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mruItem4.Click
        RaiseEvent mru_click(MruPath4)
    End Sub

    Private Sub mruItem5_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mruItem5.Click
        RaiseEvent mru_click(MruPath5)

    End Sub

End Class
