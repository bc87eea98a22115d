' Defines msoTabStopDecimal, a constant on an OfficeMsoTabStopTypeType subject whose value is
' always the integer 4. InitializeMetadata registers one IsConstants action. CanHandle accepts it
' only without parameters, and Execute builds the IntegerType result for 4.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common.logging


''' <summary>
''' Export exposes the class to MEF under the IElementResolver contract.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoTabStopDecimalResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()

        ' IsConstants distinguishes this resolver from MsoTabStopType, which passes None.
        Dim a As New action_noparam(common.ResolverActionAttributes.IsConstants)
        _actions.Add(a)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTabStopDecimal"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoTabStopTypeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            ' The id is MsoTabStopType's id followed by ".msotabstopdecimal".
            Return "office.msotabstoptype.msotabstopdecimal"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The image key is the shared "constant".
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits common.ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' The subject and result ids mirror SubjectTypeIds and ResultTypeIds and must be kept
            ' aligned.
            MyBase.New("noparam", attributes, OfficeMsoTabStopTypeType.Id, common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only zero-parameter access is handled.
            If accessor.Has0Params = False Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            Dim result As common.Result
            ' IntegerType.Result wraps the fixed 4; no input changes it.
            result = common.IntegerType.Result(4)

            accessor.result = result
            ' The result is recorded on the accessor, which is flagged resolved before the same
            ' object is returned.
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class


End Class
