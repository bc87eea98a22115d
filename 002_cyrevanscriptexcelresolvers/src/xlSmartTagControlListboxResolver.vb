' Adds the constant xlSmartTagControlListbox, reached from an ExcelXlSmartTagControlTypeType
' subject, evaluating to the integer 11. The MEF export makes this resolver discoverable under
' IElementResolver. Its single action follows the common pattern: CanHandle admits the
' parameterless form, and Execute builds the integer result, records it on the accessor and sets
' the resolved flag.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlSmartTagControlListboxResolver
    Inherits AbstractExcelResolver
    
    ''' <summary>
    ''' Registers one action with ResolverActionAttributes.Top.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' actions
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Top)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSmartTagControlListbox"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlSmartTagControlTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlsmarttagcontroltype.xlsmarttagcontrollistbox"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        ' .xlSmartTagControlListbox
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor gets the action name, the flags, the subject type id and the
            ' result type id, which mirror SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlSmartTagControlTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Any parameter makes this return False; only a bare access is taken.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        
        ''' <summary>
        ''' IntegerType.Result(11) is placed on the accessor, resolved is set, and the accessor's
        ''' result is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As Result = IntegerType.Result(11)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
