' Provides msoShape24pointStar, which resolves to the integer 95 for a parameterless access on a
' subject of type OfficeMsoAutoShapeTypeType. That type is the result of MsoAutoShapeTypeResolver,
' so the constant is reached through that lookup. MEF composition discovers the class through its
' IElementResolver export. The nested action, added in InitializeMetadata, returns the integer
' from Execute after storing it on the accessor.
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoShape24pointStarResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(common.ResolverActionAttributes.none)

        _actions.Add(action_noparam)

    End Sub

    Public Class action_noparam
        Inherits common.ElementResolverAction


        Public Sub New(attributes As common.ResolverActionAttributes)
            ' The subject and result ids here must match SubjectTypeIds and ResultTypeIds, which
            ' name the same two types.
            MyBase.New("noparam",attributes,OfficeMsoAutoShapeTypeType.Id, common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                            scope As common.Scope,
                                            context As common.ElementContext,
                                            accessor As common.ElementAccessor) _
                                            As Boolean

            ' Handled only when Has0Params is true.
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

            ' The literal 95 sits between 94 for msoShape16pointStar and 96 for
            ' msoShape32pointStar.
            Dim result = common.IntegerType.Result(95)
            accessor.result = result
            ' The result is put on the accessor and the accessor is marked resolved before that
            ' same result is returned.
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
            Return "msoShape24pointStar"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id as String
        Get
            ' This is a lowercase child id under office.msoautoshapetype.
            Return "office.msoautoshapetype.msoshape24pointstar"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId as String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

End Class
