' Provides msoShape5pointStar, which resolves to the integer 92 for a parameterless access on a
' subject typed OfficeMsoAutoShapeTypeType. That type is the result of MsoAutoShapeTypeResolver,
' so this constant follows a MsoAutoShapeType lookup on an OfficeType value. MEF discovers the
' class through its IElementResolver export. The nested action registered in InitializeMetadata
' performs the check in CanHandle and the resolution in Execute.
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoShape5pointStarResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(common.ResolverActionAttributes.none)

        _actions.Add(action_noparam)

    End Sub

    Public Class action_noparam
        Inherits common.ElementResolverAction


        Public Sub New(attributes As common.ResolverActionAttributes)
            ' Declares the auto shape type as subject and an integer result, and the outer
            ' SubjectTypeIds and ResultTypeIds report the same ids.
            MyBase.New("noparam",attributes,OfficeMsoAutoShapeTypeType.Id, common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                            scope As common.Scope,
                                            context As common.ElementContext,
                                            accessor As common.ElementAccessor) _
                                            As Boolean

            ' Accepts only accessors with zero parameters.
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

            ' 92 comes straight from the literal, unaffected by scope, context or resolver.
            Dim result = common.IntegerType.Result(92)
            accessor.result = result
            ' The accessor is marked resolved once result is stored, and that stored result is
            ' returned.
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
            Return "msoShape5pointStar"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id as String
        Get
            ' The lowercased constant name is appended to office.msoautoshapetype.
            Return "office.msoautoshapetype.msoshape5pointstar"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId as String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Uses the same constant image key as every other constant resolver in this set.
            Return "constant"
        End Get
    End Property

End Class
