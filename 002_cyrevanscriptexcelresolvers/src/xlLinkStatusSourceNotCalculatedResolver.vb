' Resolves the xlLinkStatusSourceNotCalculated member of an ExcelXlLinkStatusType value to the
' constant integer 4. The value is fixed, so the resolver, scope and context passed to Execute
' play no part. The link-status subject type links it to XlLinkStatusResolver, whose result
' carries that type.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class xlLinkStatusSourceNotCalculatedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered as Hidden, like the other link-status constants.
        _actions.Add(New action_noparam(ResolverActionAttributes.Hidden))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlLinkStatusSourceNotCalculated"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The integer result id here must match the one given to the action constructor below.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the type stamped by XlLinkStatusResolver's Execute, not the Excel
            ' type itself.
            Return ExcelXlLinkStatusType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The dotted id is the parent's excel.xllinkstatus followed by this member's lowercase
            ' name.
            Return "excel.xllinkstatus.xllinkstatussourcenotcalculated"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlLinkStatusSourceNotCalculatedResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' This uses the shared "constant" image key rather than a per-member key.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The action is declared on the link-status subject and returns an integer, mirroring
            ' the resolver's properties.
            MyBase.New("noparam", attributes, ExcelXlLinkStatusType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the zero-parameter form is handled; any call with arguments is declined.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Traced: a parameterless access creates a new integer result with value 4 on each
            ' call.
            Dim result = IntegerType.Result(4)

            ' After the accessor receives the result and is marked resolved, the same result is
            ' returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
