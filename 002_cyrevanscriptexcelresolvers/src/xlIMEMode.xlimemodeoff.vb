' Resolves the xlIMEModeOff constant to the integer 2 when its subject is the XlIMEMode type. The
' class is exported over MEF as an IElementResolver. InitializeMetadata registers one
' Constant-flagged action, which accepts only uses without parameters. That action writes an
' integer Result into the accessor and marks it resolved. The subject id equals
' XlIMEModeResolver's result type, so a script reaches this value through that element.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlIMEModeOffResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The Constant flag is the same one every xlIMEMode value resolver uses.
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlIMEModeOff"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlIMEModeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This child id sits under excel.xlimemode; TypeId exposes it.
            Return "excel.xlimemode.xlimemodeoff"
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

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids mirror the resolver's properties and must change together
            ' with them.
            MyBase.New("noparam", attributes, ExcelXlIMEModeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' If parameters are present the answer is False, and this action is not used.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value is 2. The accessor receives the Result and the resolved flag, and that
            ' stored Result is returned.
            Dim result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
