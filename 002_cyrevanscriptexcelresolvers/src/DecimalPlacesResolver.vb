' Gives scripts read-only access to the DecimalPlaces value of a list data format, exported
' through MEF as an IElementResolver. InitializeMetadata registers one nested action. That action
' runs only when the element before it resolved to a list data format. It then reads the property
' from the wrapped object by late binding and stores the value in the accessor as an integer
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DecimalPlacesResolver
    Inherits AbstractExcelResolver

    Public Class action_listdataformat_decimalplaces
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("listdataformat", attributes, ExcelListDataFormatType.Id _
                           , IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the preceding element's result decides the match; any other
            ' subject type returns False.
            If accessor.prev.result.TypeId = ExcelListDataFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' Late-bound access on Object, bound at run time to whatever object the previous
            ' element wrapped.
            Dim x As Object = o.DecimalPlaces
            accessor.result = IntegerType.Result(x)
            ' There is no isSettingValue branch, so every call reads the value and marks the
            ' accessor resolved.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    Protected Overrides Sub InitializeMetadata()
        ' Attributes are passed as Nothing, so this action is built without extra resolver
        ' attributes.
        Dim action_listdataformat_decimalplaces As New action_listdataformat_decimalplaces(Nothing)
        _actions.Add(action_listdataformat_decimalplaces)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DecimalPlaces"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Matches the subject type id given to the action's constructor and tested in
            ' CanHandle.
            Return ExcelListDataFormatType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.decimalplaces"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "decimalplaces"
        End Get
    End Property
End Class
