' Resolves msoShape16pointStar to the integer 94 when it is read with no parameters on an
' OfficeMsoAutoShapeTypeType subject. That subject comes from resolving MsoAutoShapeType on an
' OfficeType value, as MsoAutoShapeTypeResolver does. MEF finds the class through its Export
' attribute. The class registers its single action in InitializeMetadata and hands back the
' integer from that action's Execute.
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoShape16pointStarResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(common.ResolverActionAttributes.none)

        _actions.Add(action_noparam)

    End Sub

    Public Class action_noparam
        Inherits common.ElementResolverAction


        Public Sub New(attributes As common.ResolverActionAttributes)
            ' The action is declared over the auto shape type with an integer result, the same ids
            ' the resolver reports below.
            MyBase.New("noparam",attributes,OfficeMsoAutoShapeTypeType.Id, common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                            scope As common.Scope,
                                            context As common.ElementContext,
                                            accessor As common.ElementAccessor) _
                                            As Boolean

            ' Any parameter makes the action decline.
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

            ' The value is fixed at 94. The 24- and 32-point stars follow as 95 and 96, while the
            ' 10- and 12-point stars use 149 and 150.
            Dim result = common.IntegerType.Result(94)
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
            Return "msoShape16pointStar"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id as String
        Get
            ' The Id is the parent id office.msoautoshapetype plus the lowercased name.
            Return "office.msoautoshapetype.msoshape16pointstar"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId as String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Uses the image key constant, shared by every constant resolver in this set.
            Return "constant"
        End Get
    End Property

End Class
