' Resolves msoTabAlignDecimal on an OfficeMsoTextTabAlignType value to the integer 3. A single
' Constant-flagged action handles it. CanHandle returns True only for an access without
' parameters, and Execute wraps the number as an IntegerType result, stores it on the accessor and
' returns it.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' The MEF Export lets a container load this class as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTabAlignDecimalResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' Constant, matching the other tab-align values.
        Dim action_action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTabAlignDecimal"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Declares an integer result, as Execute produces.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoTextTabAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The lowercased name after the tab-align type id.
            Return "office.msotexttabalign.msotabaligndecimal"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoTextTabAlignType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Any parameters disqualify the access.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' 3 is the highest of the tab-align values; the others are 0, 1, 2 and -2.
            Dim result As common.Result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
