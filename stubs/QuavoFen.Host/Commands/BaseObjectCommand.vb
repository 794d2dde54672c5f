' Stand-in for the host's QuavoFen.Commands.BaseObjectCommand(Of P): a command that carries some properties of an
' object (one member of the enum P per property); the properties that were set are applied to an object by name.
Imports System.ComponentModel
Imports System.Reflection
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands
    Public Class BaseObjectCommand(Of P)
        Inherits McCommandExtended

        ''' <summary>The properties set on this command, in the order they were set.</summary>
        Public _propertiesToSet As New List(Of P)

        Public Sub New()
            Me.New(Nothing, Nothing, "")
        End Sub

        Public Sub New(ByVal parent As McCommand)
            Me.New(parent, Nothing, "")
        End Sub

        ''' <summary>With an object, the command starts with that object's values and nothing marked to set.</summary>
        Public Sub New(ByVal parent As McCommand, ByVal obj As Object, ByVal name As String)
            MyBase.New(parent, name)
            If obj Is Nothing Then Return
            For Each prop As P In [Enum].GetValues(GetType(P))
                ReadProperty(obj, prop)
            Next
            _propertiesToSet.Clear()
        End Sub

        Protected Sub AddProp(ByVal prop As P)
            If Not _propertiesToSet.Contains(prop) Then _propertiesToSet.Add(prop)
        End Sub

        ''' <summary>Sets each property set on this command on the given object.</summary>
        Public Overridable Sub ApplyProperties(ByVal toObj As Object)
            For Each prop As P In _propertiesToSet.ToList()
                ApplyProperty(toObj, prop)
            Next
        End Sub

        Protected Overridable Sub ApplyProperty(ByVal toObj As Object, ByVal prop As P)
            FindProperty(toObj.GetType(), prop.ToString()).SetValue(toObj, FindProperty(Me.GetType(), prop.ToString()).GetValue(Me, Nothing), Nothing)
        End Sub

        ''' <summary>
        ''' Takes a property's value from the object (one the object lacks is left as it is); a read-only
        ''' property of the command keeps it in its field (_name).
        ''' </summary>
        Public Overridable Sub ReadProperty(ByVal fromObj As Object, ByVal prop As P)
            Dim source As PropertyInfo = fromObj.GetType().GetProperty(prop.ToString(), BindingFlags.Public Or BindingFlags.Instance)
            If source Is Nothing Then Return
            Dim target As PropertyInfo = FindProperty(Me.GetType(), prop.ToString())
            Dim value As Object = source.GetValue(fromObj, Nothing)
            If value IsNot Nothing AndAlso Not target.PropertyType.IsInstanceOfType(value) Then
                ' A property that holds a command of its own (sub-options) takes the object's values;
                ' a value of another kind of object (a view's McView for a nested command) is not the
                ' command's to take; another kind of value is converted to the property's type.
                Dim current As Object = If(target.CanRead, target.GetValue(Me, Nothing), Nothing)
                Dim read As MethodInfo = If(current Is Nothing, Nothing, current.GetType().GetMethod("ReadFromObject"))
                If read IsNot Nothing Then
                    read.Invoke(current, New Object() {value})
                    Return
                End If
                ' A value of another kind of object (a view's McView for a nested command) is not the command's to take.
                If Not target.PropertyType.IsValueType AndAlso target.PropertyType IsNot GetType(String) AndAlso target.PropertyType IsNot GetType(Object) Then Return
                value = Microsoft.VisualBasic.CompilerServices.Conversions.ChangeType(value, target.PropertyType)
            End If
            If target.CanWrite Then
                target.SetValue(Me, value, Nothing)
            Else
                Dim n As String = prop.ToString()
                Dim f As FieldInfo = Me.GetType().GetField("_" & Char.ToLowerInvariant(n(0)) & n.Substring(1), BindingFlags.NonPublic Or BindingFlags.Instance)
                If f IsNot Nothing Then f.SetValue(Me, value)
            End If
        End Sub

        Protected Overrides Function IsParameterRecorded(ByVal p As PropertyDescriptor) As Boolean
            Return _propertiesToSet.Any(Function(x) x.ToString() = p.Name)
        End Function

        ''' <summary>The most derived public property of that name (a property may hide one of its base).</summary>
        Private Shared Function FindProperty(ByVal t As Type, ByVal name As String) As PropertyInfo
            While t IsNot Nothing
                Dim pi As PropertyInfo = t.GetProperty(name, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
                If pi IsNot Nothing Then Return pi
                t = t.BaseType
            End While
            Throw New MissingMemberException(name)
        End Function

        Public Sub New(ByVal parent As McCommand, ByVal obj As Object)
            Me.New(parent, obj, "")
        End Sub

        ''' <summary>The object (a view) the command's properties are applied to when it runs.</summary>
        Public Property BaseObject As Object

        ''' <summary>Records the command with only this property set (nothing while recording is paused).</summary>
        Public Sub RecordProperty(ByVal prop As P)
            If PauseRecording.Depth > 0 Then Return
            _propertiesToSet.Clear()
            AddProp(prop)
            Record()
        End Sub

        ''' <summary>Running the command applies the properties set on it to its object.</summary>
        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            MyBase.OnExecuted(commandSource, e)
            If BaseObject IsNot Nothing Then ApplyProperties(BaseObject)
        End Sub
        ''' <summary>The file name of the assembly of the command ("Name.dll").</summary>
        Public ReadOnly Property AssemblyName As String
            Get
                Return Me.GetType().Assembly.GetName().Name & ".dll"
            End Get
        End Property

        ''' <summary>True while the command takes its values from an object (setters then mark nothing).</summary>
        Public Property IsLoading As Boolean

        ''' <summary>Takes every property's value from the object; nothing is marked to set.</summary>
        Public Sub ReadFromObject(ByVal fromObj As Object)
            If fromObj Is Nothing Then Return
            ' The object read from is the one the command's properties are then applied to.
            BaseObject = fromObj
            IsLoading = True
            Try
                For Each prop As P In [Enum].GetValues(GetType(P))
                    ReadProperty(fromObj, prop)
                Next
            Finally
                IsLoading = False
            End Try
            _propertiesToSet.Clear()
        End Sub

        ''' <summary>Whether any of the properties was set on this command.</summary>
        Public Function IsActiveProperties(ByVal ParamArray props As P()) As Boolean
            Return props.Any(Function(x) _propertiesToSet.Contains(x))
        End Function

        ''' <summary>The command this one stands in (an options command holding sub-options).</summary>
        Public Property ParentObjectCommand As Object

        ''' <summary>Records the command with every property set (nothing while recording is paused).</summary>
        Public Sub DoRecordAllProperties()
            If PauseRecording.Depth > 0 Then Return
            _propertiesToSet.Clear()
            For Each prop As P In [Enum].GetValues(GetType(P))
                AddProp(prop)
            Next
            Record()
        End Sub
    End Class
End Namespace
