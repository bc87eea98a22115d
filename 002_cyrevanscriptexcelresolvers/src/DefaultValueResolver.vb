' Exposes DefaultValue on list data format values to scripts as a read-only member, exported via
' MEF as an IElementResolver. InitializeMetadata adds one nested action. That action accepts only
' list data format subjects, reads the property by late binding and wraps the value untyped.
' Nothing is ever written back to the object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DefaultValueResolver
    Inherits AbstractExcelResolver

    Public Class action_listdataformat_defaultvalue
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("listdataformat", attributes, ExcelListDataFormatType.Id _
                           , ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Subjects of any other type id are declined.
            If accessor.prev.result.TypeId = ExcelListDataFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' Late-bound read; the value is passed on as whatever type the object returns.
            Dim x As Object = o.DefaultValue
            ' ObjectType leaves the value untyped, so later elements see the generic object type
            ' id.
            accessor.result = ObjectType.Result(x)
            ' Even when accessor.isSettingValue is set, this action only reads and still marks the
            ' accessor resolved.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    Protected Overrides Sub InitializeMetadata()
        Dim action_listdataformat_defaultvalue As New action_listdataformat_defaultvalue(Nothing)
        _actions.Add(action_listdataformat_defaultvalue)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DefaultValue"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelListDataFormatType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.defaultvalue"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "defaultvalue"
        End Get
    End Property
End Class
