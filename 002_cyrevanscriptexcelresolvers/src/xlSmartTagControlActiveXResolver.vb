' Adds the constant xlSmartTagControlActiveX, reached from an ExcelXlSmartTagControlTypeType
' subject, and evaluates it to the integer 13. The Id nests under excel.xlsmarttagcontroltype to
' mirror that parent. Once MEF discovers the resolver through its export, the host checks the
' single action with CanHandle and then calls Execute to produce the value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlSmartTagControlActiveXResolver
    Inherits AbstractExcelResolver
    
    ''' <summary>
    ''' The one action is flagged Top, unlike the None used by the type resolvers XlSizeRepresents
    ''' and XlSmartTagControlType.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' actions
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Top)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSmartTagControlActiveX"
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
            Return "excel.xlsmarttagcontroltype.xlsmarttagcontrolactivex"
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
        ' .xlSmartTagControlActiveX
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Arguments to the base constructor, in order: the action name, the flags, the subject
            ' type id and the result type id. The last two match SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlSmartTagControlTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Declines any access that has parameters; a constant is only read bare.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        
        ''' <summary>
        ''' IntegerType.Result wraps the fixed value 13; the accessor keeps that result, is flagged
        ''' resolved, and its result is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As Result = IntegerType.Result(13)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
