' Resolves the name MsoAutoShapeType on an OfficeType subject to a value typed
' OfficeMsoAutoShapeTypeType, which the msoShape star resolvers take as their subject. The class
' is exported through MEF as an IElementResolver, and InitializeMetadata adds its single action to
' _actions. That action accepts only zero-parameter access. In Execute it records a typed result
' with no value on the accessor.
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class MsoAutoShapeTypeResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        ' The attributes argument is the literal 0 here, whereas the constant resolvers pass
        ' ResolverActionAttributes.none.
        Dim action_noparam = New action_noparam(0)

        _actions.Add(action_noparam)

    End Sub

    Public Class action_noparam
        Inherits common.ElementResolverAction


        Public Sub New(attributes As common.ResolverActionAttributes)
            MyBase.New("noparam",attributes,OfficeType.Id, OfficeMsoAutoShapeTypeType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                            scope As common.Scope,
                                            context As common.ElementContext,
                                            accessor As common.ElementAccessor) _
                                            As Boolean

            ' Declines whenever the accessor carries parameters.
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

            ' Only TypeId is set, so the result's sole content is its type, which equals the
            ' SubjectTypeIds of the msoShape resolvers.
            Dim result = New common.Result()
            result.TypeId = OfficeMsoAutoShapeTypeType.Id
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoAutoShapeType"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id as String
        Get
            ' Child ids extend this one, e.g. office.msoautoshapetype.msoshape4pointstar.
            Return "office.msoautoshapetype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId as String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msoautoshapetype"
        End Get
    End Property

End Class
