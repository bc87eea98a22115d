' Supplies msoShape32pointStar: on an OfficeMsoAutoShapeTypeType subject, the name with no
' parameters resolves to the integer 96. The subject type is what MsoAutoShapeTypeResolver
' produces from an OfficeType value. The class is exported to MEF as an IElementResolver.
' InitializeMetadata registers its one action, CanHandle gates that action on the parameter count,
' and Execute writes the integer to the accessor.
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoShape32pointStarResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(common.ResolverActionAttributes.none)

        _actions.Add(action_noparam)

    End Sub

    Public Class action_noparam
        Inherits common.ElementResolverAction


        Public Sub New(attributes As common.ResolverActionAttributes)
            ' Declares the auto shape type as subject and IntegerType.Id as result, the values the
            ' outer properties also return.
            MyBase.New("noparam",attributes,OfficeMsoAutoShapeTypeType.Id, common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                            scope As common.Scope,
                                            context As common.ElementContext,
                                            accessor As common.ElementAccessor) _
                                            As Boolean

            ' Parameters are rejected.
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

            ' The constant 96 is the highest of the 16-, 24- and 32-point run (94, 95, 96), and
            ' nothing in the call inputs alters it.
            Dim result = common.IntegerType.Result(96)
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
            Return "msoShape32pointStar"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id as String
        Get
            ' The parent id is office.msoautoshapetype, and the suffix is the name in lowercase.
            Return "office.msoautoshapetype.msoshape32pointstar"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId as String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Uses the constant image key, as the other star shapes do.
            Return "constant"
        End Get
    End Property

End Class
