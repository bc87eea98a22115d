' Exposes xlPivotLineRegular as the integer 0 on a subject typed ExcelXlPivotLineTypeType, the id
' XlPivotLineTypeResolver places on its result. The class is exported through MEF as an
' IElementResolver. InitializeMetadata registers one parameterless action, and Execute writes the
' integer Result to the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlPivotLineRegularResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New
    End Sub
    Protected Overrides Sub InitializeMetadata()
        ' Serializable, like the other pivot-line constants.
        Dim action0 As New action_noparam(ResolverActionAttributes.serializable)
        MyBase._actions.Add(action0)
    End Sub
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotLineTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a zero-parameter access.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 0 is the lowest of the pivot-line values here. The same integer is returned by
            ' xlMissingItemsNone under a different subject type.
            Dim resultValue As Result = IntegerType.Result(0)
            accessor.result = resultValue
            accessor.resolved = True
            ' Hands back the accessor's stored result after marking it resolved.
            Return accessor.result
        End Function
    End Class
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPivotLineRegular"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotLineTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercased Name under the pivot-line-type prefix; TypeId returns this.
            Return "excel.xlpivotlinetype.xlpivotlineregular"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return [Id]
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Uses the "constant" key common to the constant resolvers here.
            Return "constant"
        End Get
    End Property
End Class
