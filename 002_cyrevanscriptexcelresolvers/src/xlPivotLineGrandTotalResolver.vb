' Exposes xlPivotLineGrandTotal as the integer 2 on a subject typed ExcelXlPivotLineTypeType. Its
' subject id equals the TypeId that XlPivotLineTypeResolver sets on its result. The class is
' exported through MEF as an IElementResolver. InitializeMetadata adds its only action, whose ids
' match SubjectTypeIds and ResultTypeIds.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlPivotLineGrandTotalResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New
    End Sub
    Protected Overrides Sub InitializeMetadata()
        ' Serializable, like every constant resolver in this document.
        Dim action0 As New action_noparam(ResolverActionAttributes.serializable)
        MyBase._actions.Add(action0)
    End Sub
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotLineTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Parameters of any kind make this action decline.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The integer 2 sits between Subtotal's 1 and Blank's 3 among the pivot-line
            ' constants.
            Dim resultValue As Result = IntegerType.Result(2)
            accessor.result = resultValue
            accessor.resolved = True
            ' Returns the object just stored on the accessor, after flagging it resolved.
            Return accessor.result
        End Function
    End Class
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPivotLineGrandTotal"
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
            ' The lowercased Name under the pivot-line-type prefix, also served by TypeId.
            Return "excel.xlpivotlinetype.xlpivotlinegrandtotal"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return [Id]
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Shares the "constant" key with the other constant resolvers.
            Return "constant"
        End Get
    End Property
End Class
