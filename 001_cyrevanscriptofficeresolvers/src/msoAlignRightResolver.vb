' Resolves msoAlignRight to a constant integer for subjects typed OfficeMsoParagraphAlignmentType,
' the type MsoParagraphAlignmentResolver produces. The Export attribute registers it with MEF. Its
' one action is flagged IsProperty, accepts only access without parameters, and stores
' IntegerType.Result(3) on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class msoAlignRightResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Only one action is registered, so every successful resolution goes through
        ' action_noparam.
        Dim a1 As New action_noparam(ResolverActionAttributes.IsProperty)
        Me._actions.Add(a1)
    End Sub

#Region "IElementResolver"

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoAlignRight"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoParagraphAlignmentType.Id
        End Get
    End Property

#End Region

#Region "IResolvable"

    Public Shared ReadOnly Property Id As String
        Get
            ' This is MsoParagraphAlignmentResolver.Id followed by a dot and the lower-cased
            ' constant name.
            Return "office.msoparagraphalignment.msoalignright"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids mirror the outer class's SubjectTypeIds and ResultTypeIds
            ' and must stay in step with them.
            MyBase.New("noparam", attributes, OfficeMsoParagraphAlignmentType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Worked case: zero parameters returns True and Execute yields IntegerType.Result(3).
            ' Any other parameter count returns False.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The value is constant and nothing from the arguments is used. msoPathType3 also
            ' returns 3, so the integer alone does not identify the family.
            Dim result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class


End Class
