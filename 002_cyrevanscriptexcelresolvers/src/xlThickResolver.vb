' Resolves xlThick to the integer 4 when it is reached from a value typed
' ExcelXlBorderWeightType.Id. The class is exported to MEF as an IElementResolver.
' InitializeMetadata adds one NeedExpand action, and that action accepts only references without
' arguments. Its Execute puts an IntegerType result on the accessor, marks it resolved and returns
' the result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' Thick.
<Export(GetType(IElementResolver))>
Public Class xlThickResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This is the sole action, so CanHandle below alone decides whether this resolver applies.
        Dim a_noparam = New action_noparam(ResolverActionAttributes.NeedExpand)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlThick"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBorderWeightType.Id
        End Get
    End Property

    ''' <summary>
    ''' The id is "excel.xlborderweight" with ".xlthick" appended, and TypeId mirrors it so both
    ''' always match.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlborderweight.xlthick"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBorderWeightType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a zero-parameter accessor passes; for example, a reference with one argument
            ' gets False.
            If accessor.Has0Params = True Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Among the weight constants, hairline is 1, thin 2, thick 4 and medium -4138, so
            ' thick is the largest positive value.
            Dim r = IntegerType.Result(4)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
