' Provides msoArrowheadWidthMedium, which resolves to the integer 2 when read without parameters
' on an OfficeMsoArrowheadWidthType subject. That is the type MsoArrowheadWidthResolver returns.
' The class is exported to MEF as an IElementResolver. InitializeMetadata registers one action,
' CanHandle gates it on a zero-parameter accessor, and Execute stores the integer result on the
' accessor and returns it.
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoArrowheadWidthMediumResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(common.ResolverActionAttributes.none)

        _actions.Add(action_noparam)

    End Sub

    Public Class action_noparam
        Inherits common.ElementResolverAction


        Public Sub New(attributes As common.ResolverActionAttributes)
            ' Declares the action as taking the arrowhead width type and yielding IntegerType.Id,
            ' so keep these equal to the properties below.
            MyBase.New("noparam",attributes,OfficeMsoArrowheadWidthType.Id, common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                            scope As common.Scope,
                                            context As common.ElementContext,
                                            accessor As common.ElementAccessor) _
                                            As Boolean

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

            ' The value is fixed at 2, against 3 for msoArrowheadWide and -2 for
            ' msoArrowheadWidthMixed among the arrowhead width constants.
            Dim result = common.IntegerType.Result(2)
            accessor.result = result
            ' Flags the accessor resolved after the result is in place, then returns that stored
            ' result.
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
            Return "msoArrowheadWidthMedium"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoArrowheadWidthType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id as String
        Get
            ' The dotted id is the parent type id plus the constant name in lowercase.
            Return "office.msoarrowheadwidth.msoarrowheadwidthmedium"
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
