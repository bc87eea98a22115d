' Resolves msoArrowheadWidthMixed to the integer -2 for a parameterless access on a subject of
' type OfficeMsoArrowheadWidthType. It is one of the arrowhead width constants that take
' MsoArrowheadWidthResolver's result type as their subject. Export makes the class visible to MEF
' composition. InitializeMetadata puts its action into _actions, CanHandle checks the parameter
' count, and Execute writes the result.
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoArrowheadWidthMixedResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(common.ResolverActionAttributes.none)

        _actions.Add(action_noparam)

    End Sub

    Public Class action_noparam
        Inherits common.ElementResolverAction


        Public Sub New(attributes As common.ResolverActionAttributes)
            ' The subject type id and result type id match SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam",attributes,OfficeMsoArrowheadWidthType.Id, common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                            scope As common.Scope,
                                            context As common.ElementContext,
                                            accessor As common.ElementAccessor) _
                                            As Boolean

            ' Returns False for any access with parameters.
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

            ' This is the only negative value among these constants, and -2 is passed as is to
            ' IntegerType.Result.
            Dim result = common.IntegerType.Result(-2)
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
            Return "msoArrowheadWidthMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoArrowheadWidthType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id as String
        Get
            ' The parent id is office.msoarrowheadwidth, and appending the lowercase name places
            ' this constant under its type's id.
            Return "office.msoarrowheadwidth.msoarrowheadwidthmixed"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId as String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Shares the constant image key with the other constant resolvers.
            Return "constant"
        End Get
    End Property

End Class
