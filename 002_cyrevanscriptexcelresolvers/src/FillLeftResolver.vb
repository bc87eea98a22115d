' Adds a FillLeft call on range values to the script engine, exported through MEF as an
' IElementResolver. Its only action, registered in InitializeMetadata, checks that the preceding
' result is a range. It then calls FillLeft on the wrapped object and wraps the return as an
' ObjectType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FillLeftResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Same shape as the other range fill actions: key "range", a range subject and an untyped
    ''' object result.
    ''' </summary>
    Public Class action_range_fillleft : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A preceding result of any type other than a range makes this action decline.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' isSettingValue is ignored, so reading and assigning both perform the call. Whatever
        ''' FillLeft returns is wrapped as ObjectType without inspection, and resolved is set to
        ''' True.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevValue = accessor.prev.result.Obj
            Dim value = prevValue.FillLeft()
            accessor.result = ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Methods
        _actions.Add(New action_range_fillleft(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FillLeft"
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
    ''' Returned by TypeId, so this is the identifier under which the resolver is known.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.fillleft"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fillleft"
        End Get
    End Property

End Class
