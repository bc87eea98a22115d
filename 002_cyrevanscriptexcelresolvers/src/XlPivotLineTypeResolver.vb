' Resolves the XlPivotLineType element on an Excel subject into a Result that carries a TypeId but
' no value. That TypeId is ExcelXlPivotLineTypeType.Id, which is the SubjectTypeIds of the four
' xlPivotLine resolvers in this document. The class is exported through MEF as an
' IElementResolver. InitializeMetadata registers its single action.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XlPivotLineTypeResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New
    End Sub
    Protected Overrides Sub InitializeMetadata()
        ' Registered with ResolverActionAttributes.none, whereas every constant resolver in this
        ' document uses serializable.
        Dim action0 As New action_noparam(ResolverActionAttributes.none)
        MyBase._actions.Add(action0)
    End Sub
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPivotLineTypeType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only an access with zero parameters is accepted; any argument makes this action
            ' decline.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The Result carries just a TypeId and no value.
            Dim resultValue As New Result()
            resultValue.TypeId = ExcelXlPivotLineTypeType.Id
            accessor.result = resultValue
            accessor.resolved = True
            ' The object stored on the accessor is what gets returned, so the caller and the
            ' accessor hold the same result.
            Return accessor.result
        End Function
    End Class
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlPivotLineType"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlPivotLineTypeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlpivotlinetype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' TypeId reuses the shared Id, so the same key is available with or without an
            ' instance.
            Return [Id]
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Unlike the constant resolvers, which return "constant", this one returns its own
            ' lowercased name.
            Return "xlpivotlinetype"
        End Get
    End Property
End Class
