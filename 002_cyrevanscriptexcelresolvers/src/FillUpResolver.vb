' Adds a FillUp call on range values to the script engine, published to MEF as an
' IElementResolver. InitializeMetadata registers one action. That action, given a preceding range
' result, calls FillUp on the wrapped object and returns the outcome wrapped as a generic object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FillUpResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Built on the same pattern as the other range fill actions: key "range", a range subject and
    ''' an ObjectType result.
    ''' </summary>
    Public Class action_range_fillup : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Declines unless the preceding result carries the range type id.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' isSettingValue plays no part here, so the call always runs. The untyped return becomes
        ''' an ObjectType result, and resolved is set before it is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevValue = accessor.prev.result.Obj
            Dim value = prevValue.FillUp()
            accessor.result = ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Methods
        _actions.Add(New action_range_fillup(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FillUp"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Serves as the resolver's TypeId.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.fillup"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fillup"
        End Get
    End Property

End Class
