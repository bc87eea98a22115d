' Exposes XlPivotConditionScope as a script element on the Excel subject type whose result is the
' pivot-condition-scope type. The xlDataFieldScope, xlFieldsScope and xlSelectionScope resolvers
' take that type as their subject. InitializeMetadata adds the single nested action. CanHandle
' screens the accessor, and Execute fills in its result.
Imports cyrevan.script.experts
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The class is exported for MEF under IElementResolver, so composition finds it instead of a
''' direct reference.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlPivotConditionScopeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' None marks a type-producing element, in contrast to the Constant flag used by the scope
        ' constants beneath it.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlPivotConditionScope"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlPivotConditionScopeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlpivotconditionscope"
        End Get
    End Property
    ''' <summary>
    ''' TypeId returns the shared Id, so both lookups yield "excel.xlpivotconditionscope", which the
    ''' child constant ids extend.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlpivotconditionscope"
        End Get
    End Property

    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These arguments match SubjectTypeIds and ResultTypeIds above and must stay in step
            ' with them.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPivotConditionScopeType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' An accessor is accepted only when Has0Params is true; otherwise the method returns
            ' False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The fresh Result holds just the scope type id and no value. The caller can read it
            ' from accessor.result once resolved is true.
            Dim result As Result = New Result()
            result.TypeId = ExcelXlPivotConditionScopeType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
