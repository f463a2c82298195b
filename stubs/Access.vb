' Stand-in for Microsoft Access and DAO, a host program that these machines lack. It works on a
' plain XML file kept under the .mdb name that the program asks for: one <Report Name="..."> a
' report, holding <Printer .../>, a <Section Index Height/> for each section it has, and an element
' for each control named by its kind (Label, TextBox, Line, Rectangle; any other name is a control
' of another kind), whose attributes are the control's properties under their Access names. Only
' the members that the program calls are here.
Imports System.Xml.Linq

Namespace Access

    Public Enum AcControlType
        acLabel = 100
        acRectangle = 101
        acLine = 102
        acTextBox = 109
    End Enum

    Public Enum AcObjectType
        acReport = 3
    End Enum

    Public Enum AcCloseSave
        acSaveNo = 2
    End Enum

    Public Enum AcView
        acViewDesign = 1
    End Enum

    Public Enum AcDataTransferType
        acImport = 0
    End Enum

    Public Enum AcPrintPaperSize
        acPRPSLetter = 1
        acPRPSA3 = 8
        acPRPSA4 = 9
        acPRPSA5 = 11
        acPRPSB4 = 12
        acPRPSB5 = 13
    End Enum

    Public Enum AcPrintOrientation
        acPRORPortrait = 1
        acPRORLandscape = 2
    End Enum

    ''' <summary>
    ''' The running Access: its current database (empty at start) and the reports open in it.
    ''' </summary>
    Public Class Application
        Friend ReadOnly CurrentDb As New System.Collections.Generic.Dictionary(Of String, XElement)
        Public ReadOnly Property DBEngine As New DAO.DBEngine
        Public ReadOnly Property Reports As New Reports
        Public ReadOnly Property DoCmd As DoCmd

        Public Sub New()
            DoCmd = New DoCmd(Me)
        End Sub
    End Class

    Public Class DoCmd
        Private ReadOnly app As Application

        Friend Sub New(ByVal app As Application)
            Me.app = app
        End Sub

        ''' <summary>
        ''' Copies report Source of the database file into the current database as Destination.
        ''' </summary>
        Public Sub TransferDatabase(ByVal TransferType As AcDataTransferType, ByVal DatabaseType As String, ByVal DatabaseName As String, ByVal ObjectType As AcObjectType, ByVal Source As String, ByVal Destination As String)
            Dim rpt As XElement = Nothing
            For Each e As XElement In XDocument.Load(DatabaseName).Root.Elements("Report")
                If CStr(e.Attribute("Name")) = Source Then rpt = New XElement(e)
            Next
            If rpt Is Nothing Then Err.Raise(7874, , "'" & Source & "' が見つかりません。")
            rpt.SetAttributeValue("Name", Destination)
            ' In this stub, a report that already has the Destination name is overwritten. Access
            ' instead imports the report under a new name with a number added.
            app.CurrentDb(Destination) = rpt
        End Sub

        Public Sub OpenReport(ByVal ReportName As String, ByVal View As AcView)
            If Not app.CurrentDb.ContainsKey(ReportName) Then Err.Raise(2103, , "レポート '" & ReportName & "' がありません。")
            ' This stub ignores the View argument, so any view only registers the report as open.
            ' In Access, acViewNormal prints the report.
            If Not app.Reports.Contains(ReportName) Then app.Reports.Add(New Report(app.CurrentDb(ReportName)))
        End Sub

        Public Sub Close(ByVal ObjectType As AcObjectType, ByVal ObjectName As String, ByVal Save As AcCloseSave)
            app.Reports.Remove(ObjectName)
        End Sub

        Public Sub DeleteObject(ByVal ObjectType As AcObjectType, ByVal ObjectName As String)
            ' In this stub, a name that is not in the current database is ignored, and an open
            ' report stays in Reports. Access raises an error when the object does not exist.
            app.CurrentDb.Remove(ObjectName)
        End Sub
    End Class

    ''' <summary>
    ''' The open reports, by position and by name.
    ''' </summary>
    Public Class Reports
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, Report)

        Protected Overrides Function GetKeyForItem(ByVal item As Report) As String
            Return item.Name
        End Function
    End Class

    Public Class Report
        Public ReadOnly Property Name As String
        Public ReadOnly Property Controls As New Controls
        Public ReadOnly Property Printer As Printer
        Private ReadOnly sectionHeights As New System.Collections.Generic.Dictionary(Of Integer, Integer)

        Friend Sub New(ByVal e As XElement)
            Name = CStr(e.Attribute("Name"))
            Printer = New Printer(If(e.Element("Printer"), New XElement("Printer")))
            For Each s As XElement In e.Elements("Section")
                sectionHeights(CInt(s.Attribute("Index"))) = CInt(Val(CStr(s.Attribute("Height"))))
            Next
            For Each c As XElement In e.Elements()
                Select Case c.Name.LocalName
                    Case "Printer", "Section"
                    Case "Label"
                        Controls.Add(New Label(c))
                    Case "TextBox"
                        Controls.Add(New TextBox(c))
                    Case "Line"
                        Controls.Add(New Line(c))
                    Case "Rectangle"
                        Controls.Add(New Rectangle(c))
                    Case Else
                        Controls.Add(New Control(c))
                End Select
            Next
        End Sub

        ''' <summary>
        ''' A section that the report lacks raises an error, as Access does.
        ''' </summary>
        Public ReadOnly Property Section(ByVal Index As Object) As Section
            Get
                If Not sectionHeights.ContainsKey(CInt(Index)) Then Err.Raise(2462, , "セクション番号 " & Index & " は無効です。")
                ' In this stub, each read builds a new Section holding a copy of the height, so
                ' setting Height does not change the report. In Access, setting Height in design
                ' view resizes the section.
                Return New Section With {.Height = sectionHeights(CInt(Index))}
            End Get
        End Property
    End Class

    Public Class Section
        Public Property Height As Integer
    End Class

    Public Class Printer
        Public ReadOnly Property PaperSize As AcPrintPaperSize
        Public ReadOnly Property Orientation As AcPrintOrientation
        Public ReadOnly Property TopMargin As Integer
        Public ReadOnly Property BottomMargin As Integer
        Public ReadOnly Property LeftMargin As Integer

        Friend Sub New(ByVal e As XElement)
            PaperSize = CInt(Val(CStr(e.Attribute("PaperSize"))))
            Orientation = CInt(Val(CStr(e.Attribute("Orientation"))))
            TopMargin = CInt(Val(CStr(e.Attribute("TopMargin"))))
            BottomMargin = CInt(Val(CStr(e.Attribute("BottomMargin"))))
            LeftMargin = CInt(Val(CStr(e.Attribute("LeftMargin"))))
        End Sub
    End Class

    Public Class Controls
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, Control)

        Protected Overrides Function GetKeyForItem(ByVal item As Control) As String
            Return item.Name
        End Function
    End Class

    ''' <summary>
    ''' A control of the report, its properties read from the element's attributes. A property that
    ''' the element leaves out reads as 0, empty or False.
    ''' </summary>
    Public Class Control
        Private ReadOnly e As XElement

        Friend Sub New(ByVal e As XElement)
            Me.e = e
            Properties = New Properties(e)
        End Sub

        Public ReadOnly Property Properties As Properties

        ''' <summary>
        ''' Label, Rectangle, Line and TextBox; any other kind reads as 0.
        ''' </summary>
        Public ReadOnly Property ControlType As AcControlType
            Get
                Dim t As AcControlType
                System.Enum.TryParse("ac" & e.Name.LocalName, t)
                Return t
            End Get
        End Property

        Private Function Text(ByVal strName As String) As String
            Return If(CStr(e.Attribute(strName)), "")
        End Function

        Private Function Num(ByVal strName As String) As Integer
            Return CInt(Val(Text(strName)))
        End Function

        Private Function Flag(ByVal strName As String) As Boolean
            Return Text(strName) <> "" AndAlso CBool(Text(strName))
        End Function

        Public ReadOnly Property Name As String
            Get
                Return Text("Name")
            End Get
        End Property

        Public ReadOnly Property Caption As String
            Get
                Return Text("Caption")
            End Get
        End Property

        Public ReadOnly Property FontName As String
            Get
                Return Text("FontName")
            End Get
        End Property

        Public ReadOnly Property Section As Integer
            Get
                Return Num("Section")
            End Get
        End Property

        Public ReadOnly Property Left As Integer
            Get
                Return Num("Left")
            End Get
        End Property

        Public ReadOnly Property Top As Integer
            Get
                Return Num("Top")
            End Get
        End Property

        Public ReadOnly Property Width As Integer
            Get
                Return Num("Width")
            End Get
        End Property

        Public ReadOnly Property Height As Integer
            Get
                Return Num("Height")
            End Get
        End Property

        Public ReadOnly Property FontSize As Integer
            Get
                Return Num("FontSize")
            End Get
        End Property

        Public ReadOnly Property TextAlign As Byte
            Get
                Return Num("TextAlign")
            End Get
        End Property

        Public ReadOnly Property BorderStyle As Byte
            Get
                Return Num("BorderStyle")
            End Get
        End Property

        Public ReadOnly Property BorderWidth As Byte
            Get
                Return Num("BorderWidth")
            End Get
        End Property

        Public ReadOnly Property BackStyle As Byte
            Get
                Return Num("BackStyle")
            End Get
        End Property

        Public ReadOnly Property BorderColor As Integer
            Get
                Return Num("BorderColor")
            End Get
        End Property

        Public ReadOnly Property BackColor As Integer
            Get
                Return Num("BackColor")
            End Get
        End Property

        Public ReadOnly Property ForeColor As Integer
            Get
                Return Num("ForeColor")
            End Get
        End Property

        Public ReadOnly Property FontBold As Boolean
            Get
                Return Flag("FontBold")
            End Get
        End Property

        Public ReadOnly Property FontItalic As Boolean
            Get
                Return Flag("FontItalic")
            End Get
        End Property

        Public ReadOnly Property Vertical As Boolean
            Get
                Return Flag("Vertical")
            End Get
        End Property

        Public ReadOnly Property Visible As Boolean
            Get
                Return Flag("Visible")
            End Get
        End Property

        Public ReadOnly Property LineSlant As Boolean
            Get
                Return Flag("LineSlant")
            End Get
        End Property
    End Class

    Public Class Label
        Inherits Control

        Friend Sub New(ByVal e As XElement)
            MyBase.New(e)
        End Sub
    End Class

    Public Class TextBox
        Inherits Control

        Friend Sub New(ByVal e As XElement)
            MyBase.New(e)
        End Sub
    End Class

    Public Class Line
        Inherits Control

        Friend Sub New(ByVal e As XElement)
            MyBase.New(e)
        End Sub
    End Class

    Public Class Rectangle
        Inherits Control

        Friend Sub New(ByVal e As XElement)
            MyBase.New(e)
        End Sub
    End Class

    ''' <summary>
    ''' The control's properties, each with its Name and Value, in the element's order.
    ''' </summary>
    Public Class Properties
        Implements IEnumerable

        Private ReadOnly items As New System.Collections.Generic.List(Of [Property])

        Friend Sub New(ByVal e As XElement)
            For Each a As XAttribute In e.Attributes()
                items.Add(New [Property] With {.Name = a.Name.LocalName, .Value = a.Value})
            Next
        End Sub

        ''' <summary>
        ''' The value of the property of that name, or at that position.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Object
            Get
                If TypeOf Index Is String Then Return items.Find(Function(p) p.Name = CStr(Index)).Value
                Return items(CInt(Index)).Value
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
    End Class

    Public Class [Property]
        Public Property Name As String
        Public Property Value As Object
    End Class

End Namespace

Namespace DAO

    Public Class DBEngine
        Public ReadOnly Property Workspaces(ByVal Index As Object) As Workspace
            Get
                ' This stub ignores the index and builds a new Workspace on each read. DAO returns
                ' the workspace at that position and raises an error for an index it does not
                ' hold.
                Return New Workspace
            End Get
        End Property
    End Class

    Public Class Workspace
        ''' <summary>
        ''' Reads the database file and holds it open until Close. Options True (exclusive use)
        ''' shares it with no other open meanwhile; ReadOnly and Connect (the password) have no
        ''' meaning for the plain file.
        ''' </summary>
        Public Function OpenDatabase(ByVal Name As String, Optional ByVal Options As Object = Nothing, Optional ByVal [ReadOnly] As Object = Nothing, Optional ByVal Connect As Object = Nothing) As Database
            Dim file As New IO.FileStream(Name, IO.FileMode.Open, IO.FileAccess.Read, If(CBool(Options), IO.FileShare.None, IO.FileShare.ReadWrite))
            Return New Database(XDocument.Load(file), file)
        End Function
    End Class

    Public Class Database
        Private doc As XDocument
        Private ReadOnly file As IO.Stream

        Friend Sub New(ByVal doc As XDocument, ByVal file As IO.Stream)
            Me.doc = doc
            Me.file = file
        End Sub

        ''' <summary>
        ''' The container of that name; "Reports" lists the file's reports.
        ''' </summary>
        Public ReadOnly Property Containers(ByVal Index As Object) As Container
            Get
                Dim cont As New Container
                ' This stub accepts any container name: it strips the trailing "s" and lists the
                ' root elements with that name. An unknown name therefore gives an empty
                ' container, where DAO raises an error.
                For Each e As XElement In doc.Root.Elements(CStr(Index).TrimEnd("s"c))
                    cont.Documents.Add(New Document With {.Name = CStr(e.Attribute("Name"))})
                Next
                Return cont
            End Get
        End Property

        Public Sub Close()
            doc = Nothing
            file.Dispose()
        End Sub
    End Class

    Public Class Container
        Public ReadOnly Property Documents As New System.Collections.Generic.List(Of Document)
    End Class

    Public Class Document
        Public Property Name As String
    End Class

End Namespace
