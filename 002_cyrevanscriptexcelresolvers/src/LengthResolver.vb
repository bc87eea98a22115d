' Resolves a Length step for two different subjects, and produces a number whose type depends on
' the subject. InitializeMetadata registers two parameterless actions, one for callout formats and
' one for phonetics. Each action's CanHandle accepts a single previous result type. Both Execute
' methods read the same late-bound Length member, but they wrap it differently: as a DoubleType
' result for a callout format and as an IntegerType result for phonetics. SubjectTypeIds and
' ResultTypeIds list the types in the same order as the actions.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel.enums

<Export(GetType(IElementResolver))> _
Public Class LengthResolver

    Inherits AbstractExcelResolver

    '
    ' Constructor
    ' 

    Public Sub New()
        MyBase.New()
    End Sub

    '
    ' InitializeMetadata
    ' 

    Protected Overrides Sub InitializeMetadata()

        ' action_calloutformat_length
        Dim action_calloutformat_length_0 As New action_calloutformat_length(0)
        ' The callout-format action is added first; its CanHandle rejects any other subject type,
        ' so the order of the two actions does not change which one matches.
        _actions.Add(action_calloutformat_length_0)

        ' action_phonetics_length
        Dim action_phonetics_length_0 As New action_phonetics_length(0)
        ' For example, a previous result typed ExcelPhoneticsType.Id fails the callout-format
        ' check and is handled by this action instead.
        _actions.Add(action_phonetics_length_0)

    End Sub

    ' 
    ' Name
    ' 

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Length"
        End Get
    End Property

    ' 
    ' SubjectTypeIds
    ' 

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Comma-separated list with one subject per registered action, in the order they were
            ' added.
            Return ExcelCalloutFormatType.Id & "," & ExcelPhoneticsType.Id
        End Get
    End Property

    ' 
    ' ResultTypeIds
    ' 

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Result types line up with the subjects by position: the callout format gives a
            ' Double and phonetics gives an Integer.
            Return DoubleType.Id & "," & IntegerType.Id
        End Get
    End Property

    ' 
    ' Id
    ' 

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.length"
        End Get
    End Property

    ' 
    ' TypeId
    ' 

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ' 
    ' ImageKeys
    ' 

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "length"
        End Get
    End Property

    ' 
    ' action_calloutformat_length
    ' 

    Public Class action_calloutformat_length

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' This action declares DoubleType.Id as its result, matching the first entry of
            ' ResultTypeIds.
            MyBase.New("calloutformat", attributes, ExcelCalloutFormatType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result typed ExcelCalloutFormatType.Id is accepted.
            If accessor.prev.result.TypeId = ExcelCalloutFormatType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj

            ' The member name is the same as in the phonetics action; only the wrapper applied
            ' afterwards differs.
            Dim value As Object = obj.Length

            ' DoubleType.Result receives the late-bound value unconverted, as Object.
            accessor.result = DoubleType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ' 
    ' action_phonetics_length
    ' 

    Public Class action_phonetics_length

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' This action declares IntegerType.Id as its result, matching the second entry of
            ' ResultTypeIds.
            MyBase.New("phonetics", attributes, ExcelPhoneticsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPhoneticsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj

            ' Same late-bound Length read as in the callout-format action, now on a phonetics
            ' object.
            Dim value As Object = obj.Length

            ' The value is wrapped as an Integer result, so later steps see an integer type rather
            ' than a double.
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
