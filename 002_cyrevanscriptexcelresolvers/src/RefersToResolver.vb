Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' MEF export under IElementResolver; without it the resolver is never composed.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class RefersToResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_name_refersto(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RefersTo"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelNameType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.refersto"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "refersto"
        End Get
    End Property


    Public Class action_name_refersto
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("name", attributes, ExcelNameType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Handles only a preceding ExcelNameType.Id result.
            If accessor.prev.result.TypeId = ExcelNameType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' One action serves both reading and writing; accessor.isSettingValue decides
            ' which.
            If accessor.isSettingValue Then
                Dim v1 As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim e1 As Object = accessor.prev.result.Obj
                ' Late binding resolves RefersTo at run time, so a mismatched subject fails
                ' here with MissingMemberException.
                e1.RefersTo = v1
                ' A set returns the same name object, keeping a chain on that name.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim xobj1 As Object = accessor.prev.result.Obj
                Dim t As Object = xobj1.RefersTo
                ' A read returns the value as ObjectType, matching ResultTypeIds.
                accessor.result = ObjectType.Result(t)
                accessor.resolved = True

            End If
            Return accessor.result
        End Function
    End Class
End Class
