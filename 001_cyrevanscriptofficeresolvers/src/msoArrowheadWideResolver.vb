' Supplies the constant msoArrowheadWide. On a subject typed OfficeMsoArrowheadWidthType, the
' parameterless name resolves to the integer 3. That subject type is what
' MsoArrowheadWidthResolver produces, so the constant is reached through that lookup first. The
' Export attribute registers the class with MEF. Its single action is added in InitializeMetadata
' and does its work in Execute.
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoArrowheadWideResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(common.ResolverActionAttributes.none)

        _actions.Add(action_noparam)

    End Sub

    Public Class action_noparam
        Inherits common.ElementResolverAction


        Public Sub New(attributes As common.ResolverActionAttributes)
            ' The subject is the arrowhead width type and the result is IntegerType.Id, matching
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam",attributes,OfficeMsoArrowheadWidthType.Id, common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                            scope As common.Scope,
                                            context As common.ElementContext,
                                            accessor As common.ElementAccessor) _
                                            As Boolean

            ' The action only claims accesses with no parameters.
            If accessor.Has0Params() Then
                Return True
            Else
                Return False
            End If
            
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver,
                                            scope As common.Scope,
                                            context As common.ElementContext,
                                            accessor As common.ElementAccessor) _
                                            As Object

            ' Builds the result through IntegerType.Result with the fixed value 3, and nothing
            ' from scope, context or the subject affects it.
            Dim result = common.IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoArrowheadWide"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoArrowheadWidthType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id as String
        Get
            ' The Id is the parent type id office.msoarrowheadwidth with the lowercased constant
            ' name appended.
            Return "office.msoarrowheadwidth.msoarrowheadwide"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId as String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Every constant resolver here reports the image key constant, while the type
            ' resolvers use their own lowercase name.
            Return "constant"
        End Get
    End Property

End Class
