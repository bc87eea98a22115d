' Exposes xlPercentOf as a constant script element under the pivot-field-calculation type,
' yielding an integer. InitializeMetadata registers its one nested action. CanHandle accepts an
' accessor that reports Has0Params, and Execute writes the integer result onto it and sets
' resolved.
Imports cyrevan.script.experts
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The export under IElementResolver lets MEF composition discover this resolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPercentOfResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The Constant flag, like the "constant" image key, sets this apart from the None-flagged
        ' type resolvers.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPercentOf"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotFieldCalculationType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' The id extends the field-calculation prefix with the lowercased name.
            Return "excel.xlpivotfieldcalculation.xlpercentof"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids repeat SubjectTypeIds and ResultTypeIds and must be
            ' edited together.
            MyBase.New("noparam", attributes, ExcelXlPivotFieldCalculationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' An accessor with parameters, meaning Has0Params is false, is declined.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute builds IntegerType.Result(3), assigns it to the accessor, marks it resolved
            ' and returns it. The value 3 sits between xlDifferenceFrom (2) and
            ' xlPercentDifferenceFrom (4).
            Dim result As Result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
