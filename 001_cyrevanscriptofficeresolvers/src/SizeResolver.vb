' Exposes Size on Office Font2 values as a numeric member that can be both read and assigned. A
' single action is registered and checks that the preceding result is a Font2. Assignment takes
' the script value as a double and writes it to the object, keeping the font as the result. A read
' returns the current size wrapped as a DoubleType result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class SizeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim font2_size As New action_font2_size(0)
        _actions.Add(font2_size)

    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Size"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.size"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "size"
        End Get
    End Property
    Public Class action_font2_size

        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, DoubleType.Id)
        End Sub
        ''' <summary>
        ''' Only a preceding result typed as Font2 is accepted; every other type returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '检查返回结果是不是对象类型成员
            If accessor.prev.result.TypeId = OfficeFont2Type.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is read through DoubleVal and assigned as it is, without the
                ' ScriptUtils.UndoubleQuotes step that the string members use.
                Dim value = accessor.value.DoubleVal
                Dim obj = accessor.prev.result.Obj
                obj.Size = value
                ' After an assignment the result remains the Font2 subject, not the numeric size.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.Size
                ' DoubleType.Result wraps the read value so the result carries the double type id.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


End Class
