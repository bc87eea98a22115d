' Resolves the name MsoArrowheadWidth on an OfficeType subject to a value typed
' OfficeMsoArrowheadWidthType. That type is the subject type that msoArrowheadWide,
' msoArrowheadWidthMedium and msoArrowheadWidthMixed accept. The Export attribute lets a MEF
' container discover the class as an IElementResolver. InitializeMetadata registers one nested
' action. That action's CanHandle admits only parameterless access, and its Execute stores a typed
' result on the accessor.
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class MsoArrowheadWidthResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(0)

        _actions.Add(action_noparam)

    End Sub

    Public Class action_noparam
        Inherits common.ElementResolverAction


        Public Sub New(attributes As common.ResolverActionAttributes)
            ' The subject and result ids given here repeat SubjectTypeIds and ResultTypeIds below,
            ' so change them together or the action and the resolver will disagree.
            MyBase.New("noparam",attributes,OfficeType.Id, OfficeMsoArrowheadWidthType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                            scope As common.Scope,
                                            context As common.ElementContext,
                                            accessor As common.ElementAccessor) _
                                            As Boolean

            ' Any parameter count other than zero makes the action decline.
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

            ' The Result gets a TypeId but no value, so it serves as a typed handle that the
            ' arrowhead width constants resolve against.
            Dim result = New common.Result()
            result.TypeId = OfficeMsoArrowheadWidthType.Id
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoArrowheadWidthType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoArrowheadWidth"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id as String
        Get
            ' This is the prefix for the constant ids, e.g. office.msoarrowheadwidth followed by
            ' .msoarrowheadwide.
            Return "office.msoarrowheadwidth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId as String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msoarrowheadwidth"
        End Get
    End Property

End Class
