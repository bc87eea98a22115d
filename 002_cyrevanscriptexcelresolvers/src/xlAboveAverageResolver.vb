' Resolves the name xlAboveAverage to the integer 0 on a value typed ExcelXlAboveBelowType, such
' as the one XlAboveBelowResolver produces. The MEF export lets the host find the class as an
' IElementResolver. InitializeMetadata adds one Constant action. That action's CanHandle admits
' only zero-argument access, and its Execute wraps 0 through IntegerType.Result and records it on
' the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

' ***********************************************************************************************************
' xlAboveAverage Enumeration
' ***********************************************************************************************************

' xlAboveAverage Specifies that the values in the condition should be above the average. 
'      Only numbers are evaluated.
<Export(GetType(IElementResolver))> _
Public Class xlAboveAverageResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Constant is used here, whereas XlAboveBelowResolver registers its action with None.
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlAboveAverage"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlAboveBelowType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' This Id extends XlAboveBelowResolver.Id, "excel.xlabovebelow", by one dotted
            ' segment, which is the lowercased Name. TypeId returns the same string.
            Return "excel.xlabovebelow.xlaboveaverage"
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
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' These subject and result ids must stay equal to SubjectTypeIds and ResultTypeIds
            ' above.
            MyBase.New("noparam", attributes, ExcelXlAboveBelowType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Access with any argument makes CanHandle return False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Every call yields 0, and resolved is still set to True, so a zero result counts as
            ' resolved. The stored object is what Execute returns.
            Dim result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
