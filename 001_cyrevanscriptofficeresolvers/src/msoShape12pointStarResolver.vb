' Supplies msoShape12pointStar, which yields the integer 150 for a parameterless access on a
' subject typed OfficeMsoAutoShapeTypeType. That is the type MsoAutoShapeTypeResolver returns. Its
' IElementResolver export makes the class discoverable by MEF composition. InitializeMetadata adds
' one action to _actions. That action's CanHandle accepts zero-parameter access, and its Execute
' stores the integer result on the accessor before returning it.
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoShape12pointStarResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(common.ResolverActionAttributes.none)

        _actions.Add(action_noparam)

    End Sub

    Public Class action_noparam
        Inherits common.ElementResolverAction


        Public Sub New(attributes As common.ResolverActionAttributes)
            ' Keep these ids in step with SubjectTypeIds and ResultTypeIds, since both sides name
            ' the auto shape type and IntegerType.
            MyBase.New("noparam",attributes,OfficeMsoAutoShapeTypeType.Id, common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                            scope As common.Scope,
                                            context As common.ElementContext,
                                            accessor As common.ElementAccessor) _
                                            As Boolean

            ' Only accessors with zero parameters pass.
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

            ' Returns 150 regardless of scope, context or resolver, none of which are read.
            Dim result = common.IntegerType.Result(150)
            accessor.result = result
            ' resolved is set only after result is assigned, and the stored object is what gets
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
            Return "msoShape12pointStar"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id as String
        Get
            ' The Id is grouped under office.msoautoshapetype like the other star shape constants.
            Return "office.msoautoshapetype.msoshape12pointstar"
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
