' Defines two property-bag commands and a data adapter for the imaging application.
' McSlicerViewOptionsCommand resolves its target from its Input (a window or a slicer view) in
' OnPreviewExecuted, and resolves it again in OnExecuted. It then lends the view to the base class
' as BaseObject while base execution runs, and releases it afterwards. Property setters record
' which values were set through AddProp, and ApplyProperty and ReadProperty route each Properties
' value to custom or base handling. DataAdapter renders every document view of the active image
' document into PNG bytes, stored in a one-row DataTable per image kind.
Imports QuavoFen.Commands
Imports QuavoFen.IQL
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.Utilities
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports DevComponents.DotNetBar
Imports QuavoFen.Utilities.SystemEx

Public Class McSlicerViewOptionsCommand : Inherits BaseObjectCommand(Of Properties)

#Region " Interface "

    Public Overrides ReadOnly Property [References]() As String()
        Get
            ' VB array bounds are upper indexes, so refs(1) allocates two elements.
            Dim refs(1) As String
            refs(0) = AssemblyName
            refs(1) = "QuavoFen.Utilities.SystemEx.dll"
            Return refs
        End Get
    End Property

    Public Overrides ReadOnly Property [Imports]() As String()
        Get
            Dim imps(1) As String
            ' Drops the last four characters to turn the assembly file name into a namespace, e.g.
            ' "QuavoFen.Foo.dll" becomes "QuavoFen.Foo"; a name shorter than four characters
            ' throws.
            imps(0) = AssemblyName.Substring(0, AssemblyName.Length - 4)
            imps(1) = "QuavoFen.Utilities.SystemEx"
            Return imps
        End Get
    End Property

    ''' <summary>
    ''' Input is taken from obj, which also becomes the base object; the
    ''' constructor reads no settings when obj is given.
    ''' </summary>
    Public Shared Function FromObject(ByVal obj As McSlicerView) As McSlicerViewOptionsCommand
        Dim cmd As New McSlicerViewOptionsCommand(Nothing, obj)
        ' Setting Input lets OnPreviewExecuted and OnExecuted resolve obj as the slicer view
        ' without falling back to the active window.
        cmd.Input.Value = obj
        Return cmd
    End Function

    Public Sub New()
        Me.New(Nothing, Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        Me.New(parent, Nothing)
    End Sub

    ''' <summary>
    ''' MyBase.New has already run with the caller's obj, so the fallback below only seeds property
    ''' values from the active slicer view via ReadFromObject; the base object passed to the base
    ''' constructor stays Nothing.
    ''' </summary>
    Public Sub New(ByVal parent As McCommand, ByVal obj As Object)
        MyBase.New(parent, obj, "")

        If obj Is Nothing Then
            If Me.Application.ActiveWindowEx IsNot Nothing Then
                obj = TryCast(Me.Application.ActiveWindowEx.DocumentView, McSlicerView)
                If obj IsNot Nothing Then
                    Me.ReadFromObject(obj)
                End If
            End If
        End If
    End Sub

#Region " Properties "
    ''' <summary>
    ''' Each backing field below is written only through its property setter, which also calls
    ''' AddProp with the matching Properties value.
    ''' </summary>
    Private _slicerPosition As PointL3D
    Private _sliceThickness As PointL3D
    Private _useAllSlices As Boolean
    Private _composition As McSeqView.SeqViewerComposition
    Private _showCrossHair As Boolean
    Private _crossHairColor As Color
    Private _voxelSizeZ As Double

    <CommandParameter()> Public Property SlicerPosition As PointL3D
        Get
            Return _slicerPosition
        End Get
        Set(ByVal value As PointL3D)
            _slicerPosition = value
            AddProp(Properties.SlicerPosition)
        End Set
    End Property

    <CommandParameter()> Public Property SliceThickness As PointL3D
        Get
            Return _sliceThickness
        End Get
        Set(ByVal value As PointL3D)
            _sliceThickness = value
            AddProp(Properties.SliceThickness)
        End Set
    End Property

    <CommandParameter()> Public Property UseAllSlices As Boolean
        Get
            Return _useAllSlices
        End Get
        Set(ByVal value As Boolean)
            _useAllSlices = value
            AddProp(Properties.UseAllSlices)
        End Set
    End Property

    <CommandParameter()> Public Property Composition As McSeqView.SeqViewerComposition
        Get
            Return _composition
        End Get
        Set(ByVal value As McSeqView.SeqViewerComposition)
            _composition = value
            AddProp(Properties.Composition)
        End Set
    End Property

    <CommandParameter()> Public Property ShowCrossHair As Boolean
        Get
            Return _showCrossHair
        End Get
        Set(ByVal value As Boolean)
            _showCrossHair = value
            AddProp(Properties.ShowCrossHair)
        End Set
    End Property

    <CommandParameter()> Public Property CrossHairColor As Color
        Get
            Return _crossHairColor
        End Get
        Set(ByVal value As Color)
            _crossHairColor = value
            AddProp(Properties.CrossHairColor)
        End Set
    End Property

    <CommandParameter()> Public Property VoxelSizeZ As Double
        Get
            Return _voxelSizeZ
        End Get
        Set(ByVal value As Double)
            _voxelSizeZ = value
            AddProp(Properties.VoxelSizeZ)
        End Set
    End Property

#End Region

    ''' <summary>
    ''' OnRunning is called before Input is replaced, and the parameterless Run then executes
    ''' against the new input.
    ''' </summary>
    Public Overridable Overloads Sub [Run](ByVal input As Object)
        OnRunning()
        Me.Input.Value = input
        [Run]()
    End Sub

    Public Property Input As New McCommandInputArgument(Of Object)(Me, True)

#End Region

#Region " Implementation "

#Region " Command Execution "

    ''' <summary>
    ''' toObj is typed Object, so these assignments bind late; the target must expose SlicerPosition
    ''' and SliceThickness at run time, and each PointL3D is converted to LONGPOINT3D before
    ''' assignment. Any other Properties value goes to the base implementation.
    ''' </summary>
    Protected Overrides Sub ApplyProperty(ByVal toObj As Object, ByVal prop As Properties)
        Select Case prop
            Case Properties.SlicerPosition
                toObj.SlicerPosition = CType(SlicerPosition, LONGPOINT3D)
            Case Properties.SliceThickness
                toObj.SliceThickness = CType(SliceThickness, LONGPOINT3D)

            Case Else
                MyBase.ApplyProperty(toObj, prop)
        End Select
    End Sub

    ''' <summary>
    ''' Reverse of ApplyProperty: the view's value is converted to LONGPOINT3D and then to PointL3D,
    ''' and assigning it through the property setter also records it with AddProp.
    ''' </summary>
    Public Overrides Sub ReadProperty(ByVal fromObj As Object, ByVal prop As Properties)
        Select Case prop

            Case Properties.SlicerPosition
                Me.SlicerPosition = CType(CType(fromObj.SlicerPosition, LONGPOINT3D), PointL3D)
            Case Properties.SliceThickness
                Me.SliceThickness = CType(CType(fromObj.SliceThickness, LONGPOINT3D), PointL3D)

            Case Else
                MyBase.ReadProperty(fromObj, prop)
        End Select
    End Sub


    ''' <summary>
    ''' Points cannot be written as a single literal, so each one is emitted as a constructor call,
    ''' e.g. X=1, Y=2, Z=3 gives roughly "cmd.SlicerPosition = New PointL3D(1, 2, 3)" indented one
    ''' tab past tabs; the exact literals depend on ValueToCodeString and Flags.
    ''' </summary>
    Public Overrides Sub SaveParameterAsCode(ByVal writer As TextWriter, ByVal tabs As String, ByVal p As System.ComponentModel.PropertyDescriptor, Optional ByVal Flags As McCommand.RecordingFlags = 0)
        Select Case p.Name
            Case "SlicerPosition"
                writer.WriteLine(tabs & vbTab & String.Format("{0}.{1} = New {2}({3}, {4}, {5})", Me.InstanceName, p.Name, GetType(PointL3D).Name, ValueToCodeString(Me.SlicerPosition.X, Flags), ValueToCodeString(Me.SlicerPosition.Y, Flags), ValueToCodeString(Me.SlicerPosition.Z, Flags)))
            Case "SliceThickness"
                writer.WriteLine(tabs & vbTab & String.Format("{0}.{1} = New {2}({3}, {4}, {5})", Me.InstanceName, p.Name, GetType(PointL3D).Name, ValueToCodeString(Me.SliceThickness.X, Flags), ValueToCodeString(Me.SliceThickness.Y, Flags), ValueToCodeString(Me.SliceThickness.Z, Flags)))
            Case Else
                MyBase.SaveParameterAsCode(writer, tabs, p, Flags)
        End Select
    End Sub

    Protected Overrides Sub OnPreviewExecuted(ByVal commandSource As ICommandSource, ByVal e As CancelEventArgs)

        ' When this command is registered in Application.Commands, any previously set Input is
        ' replaced by the active window.
        If Application.Commands.Exists(Me) Then
            Me.Input.Value = Me.Application.ActiveWindowEx
        End If
        If Me.Input.Value Is Nothing Then
            Me.Input.Value = Me.Application.ActiveWindowEx
        End If
        ' With neither an explicit input nor an active window there is nothing to act on, so
        ' execution is cancelled before the base preview runs.
        If Me.Input.Value Is Nothing Then
            e.Cancel = True
            Return
        End If

        ' A window contributes its DocumentView only if that view is a McSlicerView; any other
        ' input type leaves _slicerView Nothing and cancels.
        If TypeOf Me.Input.Value Is McWindow Then
            _slicerView = TryCast(Me.Input.Value.DocumentView, McSlicerView)
        ElseIf TypeOf Me.Input.Value Is McSlicerView Then
            _slicerView = CType(Me.Input.Value, McSlicerView)
        End If
        If _slicerView Is Nothing Then
            e.Cancel = True
            Return
        End If

        ' The field only validates the target here; OnExecuted resolves the view again, so none is
        ' held between preview and execution.
        _slicerView = Nothing
        MyBase.OnPreviewExecuted(commandSource, e)

    End Sub
    ''' <summary>
    ''' Mirrors the resolution in OnPreviewExecuted, then sets BaseObject only for the duration of
    ''' base execution; both references are cleared after SafeRibbonUpdate.
    ''' </summary>
    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)

        If TypeOf Me.Input.Value Is McWindow Then
            _slicerView = TryCast(Me.Input.Value.DocumentView, McSlicerView)
        ElseIf TypeOf Me.Input.Value Is McSlicerView Then
            _slicerView = CType(Me.Input.Value, McSlicerView)
        End If
        If _slicerView Is Nothing Then Return

        MyBase.BaseObject = _slicerView
        MyBase.OnExecuted(commandSource, e)
        _slicerView.SafeRibbonUpdate()
        _slicerView = Nothing
        MyBase.BaseObject = Nothing

    End Sub

    Protected _slicerView As McSlicerView

#End Region

#End Region

    ''' <summary>
    ''' Only SlicerPosition and SliceThickness get custom handling in this class; the other values
    ''' rely on the base apply, read and save logic.
    ''' </summary>
    Public Enum Properties As Integer
        SlicerPosition = 0
        SliceThickness = 1
        UseAllSlices = 2
        Composition = 3
        ShowCrossHair = 4
        CrossHairColor = 5
        VoxelSizeZ = 6
    End Enum

End Class

<ThreadingBehavior(Behavior:=ThreadAffinity.Associated)>
Public Class McViewClassCommand : Inherits BaseObjectCommand(Of Properties)

    Private _autoZoomMode As IQL.Display.Viewer.mcAutoZoomMode
    Private _magnification As Double
    Private _pan As Long
    Private _scroll As Long

    <CommandParameter()> Public Property AutoZoomMode As IQL.Display.Viewer.mcAutoZoomMode
        Get
            Return _autoZoomMode
        End Get
        Set(ByVal value As IQL.Display.Viewer.mcAutoZoomMode)
            _autoZoomMode = value
            AddProp(Properties.AutoZoomMode)
        End Set
    End Property

    <CommandParameter()> Public Property Magnification As Double
        Get
            Return _magnification
        End Get
        Set(ByVal value As Double)
            _magnification = value
            AddProp(Properties.Magnification)
        End Set
    End Property

    <CommandParameter()> Public Property Pan As Long
        Get
            Return _pan
        End Get
        Set(ByVal value As Long)
            _pan = value
            AddProp(Properties.Pan)
        End Set
    End Property

    <CommandParameter()> Public Property Scroll As Long
        Get
            Return _scroll
        End Get
        Set(ByVal value As Long)
            _scroll = value
            AddProp(Properties.Scroll)
        End Set
    End Property

    ''' <summary>
    ''' Applying AutoZoomMode first ORs in the bits 256 and 512; assigning through the property also
    ''' records AutoZoomMode again.
    ''' </summary>
    Protected Overrides Sub ApplyProperty(ByVal toObj As Object, ByVal prop As Properties)
        Select Case prop
            Case Properties.AutoZoomMode
                'Need to set CustomZoom if we are caching the Magnification.
                AutoZoomMode = AutoZoomMode Or CType(256, IQL.Display.Viewer.mcAutoZoomMode) Or CType(512, IQL.Display.Viewer.mcAutoZoomMode)
                MyBase.ApplyProperty(toObj, prop)
            Case Else
                'Only set other properties if we are not using a default risidual zoom mode....
                If (AutoZoomMode And CType(3, IQL.Display.Viewer.mcAutoZoomMode)) = 0 Then
                    MyBase.ApplyProperty(toObj, prop)
                End If
        End Select
    End Sub

    Public Sub New()
        Me.New(Nothing, Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        Me.New(parent, Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand, ByVal obj As Object)
        MyBase.New(parent, obj, "")
    End Sub

    Public Enum Properties As Integer
        AutoZoomMode = 0
        Magnification = 1
        Pan = 2
        Scroll = 3
    End Enum

End Class

''' <summary>
''' The inherited dictionary serves as an option store whose keys carry the value themselves, such
''' as "McSlicerViewWidth=800"; the dictionary values are not read.
''' </summary>
Public Class DataAdapter : Inherits Dictionary(Of String, Object) : Implements System.Data.IDataAdapter

    ''' <summary>
    ''' Returns the last row of the named table, creating the table and a first row as needed. Every
    ''' view type therefore writes into the same single row, and a later window with the same view
    ''' type overwrites the earlier image.
    ''' </summary>
    Private Function GetRowForView(ByVal tables As DataTableCollection, ByVal tablename As String) As DataRow
        Dim table As DataTable = tables(tablename)
        If table Is Nothing Then
            table = New DataTable(tablename)
            tables.Add(table)
        End If
        Dim rows = table.Rows
        Dim row As DataRow
        If rows.Count > 0 Then
            row = rows(rows.Count - 1)
        Else
            row = table.NewRow
            rows.Add(row)
        End If
        Return row
    End Function

    Public Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill
        Dim returnValue As Integer = 0
        Dim mc = McApplication.ThisApplication
        Dim d = mc.ActiveDocument
        ' Only image and image set documents produce output; anything else leaves the dataset untouched.
        If d Is Nothing OrElse Not (TypeOf d Is McImageDocument OrElse TypeOf d.Data Is Sets.McImageSet) Then
            Return 0
        End If
        Dim ignorelist = My.Settings.DataAdapterViewClassIgnore
        Dim namechange = My.Settings.DataAdapterViewClassNameChange
        For Each w As McWindow In mc.Windows.Find(d)
            For Each dv In w.DocumentViews.Values
                Dim dview = TryCast(dv, IMcDocumentView)
                If dview Is Nothing Then Continue For
                Dim dtype As Type = dview.GetType
                Dim name As String = dtype.Name
                ' The ignore list from settings is matched against the view's exact type name.
                If ignorelist.Contains(name) Then Continue For
                Dim image As String
                ' Only McImageView and McSeqView views go to the "ActiveFrame" table; all other
                ' view types go to "Image".
                If dtype.Equals(GetType(McImageView)) OrElse dtype.Equals(GetType(McSeqView)) Then
                    image = "ActiveFrame"
                Else
                    image = "Image"
                End If
                Dim w1 As Integer = 0, h1 As Integer = 0
                Dim sl = name & "Width="
                ' Takes the first key starting with "<TypeName>Width="; a missing key or an
                ' unparsable suffix leaves w1 at 0.
                For Each k As String In MyBase.Keys
                    If Not k.StartsWith(sl) Then Continue For
                    Integer.TryParse(k.Substring(sl.Length), w1)
                    Exit For
                Next
                sl = name & "Height="
                For Each k As String In MyBase.Keys
                    If Not k.StartsWith(sl) Then Continue For
                    Integer.TryParse(k.Substring(sl.Length), h1)
                    Exit For
                Next
                ' Missing sizes are completed at a 4:3 ratio, and CInt rounds the result. With no
                ' keys the size is 1280x960; height 600 alone gives width 800; width 1000 alone
                ' gives height 750.
                If 0 >= w1 Then
                    If 0 >= h1 Then
                        w1 = 1280
                    Else
                        w1 = CInt(h1 * 4 / 3)
                    End If
                End If
                If 0 >= h1 Then
                    h1 = CInt(w1 * 3 / 4)
                End If
                Dim r As New Dictionary(Of String, Object)
                r.Add("Rectangle", New Rectangle(0, 0, w1, h1))
                ' Views that return no image are skipped and get no column.
                Using im As Drawing.Image = dview.GetImage(r)
                    If im Is Nothing Then Continue For
                    Dim row As System.Data.DataRow = GetRowForView(dataSet.Tables, image)
                    Dim keyCols = row.Table.Columns
                    Dim keyColumn As DataColumn = Nothing
                    ' A column per view type name holds the PNG bytes; its caption drops the first
                    ' two characters, so "McSlicerView" is captioned "SlicerView", and a name
                    ' shorter than two characters throws.
                    If keyCols.Contains(name) Then
                        keyColumn = keyCols.Item(name)
                    End If
                    If keyColumn Is Nothing Then
                        keyColumn = New DataColumn(name, GetType(Byte()))
                        keyColumn.Caption = name.Substring(2)
                        keyCols.Add(keyColumn)
                    End If
                    Using ms As New System.IO.MemoryStream
                        im.Save(ms, Format:=Drawing.Imaging.ImageFormat.Png)
                        row.Item(keyColumn) = ms.ToArray
                    End Using
                End Using
            Next
        Next
        Return returnValue
    End Function

    ''' <summary>
    ''' Only Fill does any work; these members return Nothing or 0, and the two mapping-action
    ''' properties neither store nor return a set value.
    ''' </summary>
    Public Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
        Return Nothing
    End Function

    Public Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        Return Nothing
    End Function

    Public Property MissingMappingAction As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get

        End Get
        Set(ByVal value As System.Data.MissingMappingAction)

        End Set
    End Property

    Public Property MissingSchemaAction As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get

        End Get
        Set(ByVal value As System.Data.MissingSchemaAction)

        End Set
    End Property

    Public ReadOnly Property TableMappings As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            Return Nothing
        End Get
    End Property

    Public Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update
        Return 0
    End Function

End Class
