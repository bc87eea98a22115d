' Exposes the ImConjugate worksheet function to scripts when the previous step produced a
' worksheet-function object. The resolver is exported through MEF as an IElementResolver, declares
' a string result, and in InitializeMetadata adds one action taking a single Arg1 parameter. That
' action parses the accessor's first parameter and calls ImConjugate with it on the
' worksheet-function object. It then stores the returned value, converted to text, as the result.
Option Explicit On

Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Represents the IMCONJUGATE member of the Excel.WorksheetFunction object.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ImConjugateResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Same text as the method that Execute calls.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ImConjugate"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' The declared string result matches the CStr conversion done in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared id, also returned by the instance TypeId.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.imconjugate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ImConjugateResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "imconjugate"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        '' //////////////////////////////////////////////////////////////////
        ''
        '' Initialize common Actions
        ''
        '' //////////////////////////////////////////////////////////////////
        Dim a1 As New action_worksheetfunction_imconjugate(0)
        ' Arg1 is declared with ObjectType.Id and False as its third argument. It is the only
        ' declared parameter, and Execute reads only param1.
        Dim a1p1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        a1.Add(a1p1)
        _actions.Add(a1)
    End Sub

    Public Class action_worksheetfunction_imconjugate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The ids passed to the base match those reported by the outer class, so the declared
            ' metadata and the run-time behaviour line up.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is compared; resolver, scope and context play no
            ' part.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The function runs on every Execute; there is no path for assigning a value.
            With accessor.prev.result.Obj
                ' The first parameter is converted by ParseAccessorParam before the call.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim retVal = .ImConjugate(param1)
                ' CStr converts the return value to text before it is wrapped as a string result.
                ' That result replaces the worksheet-function object in the chain.
                accessor.result = StringType.Result(CStr(retVal))
                accessor.resolved = True
            End With
            ' Returns the string result just set on the accessor.
            Return accessor.result
        End Function

    End Class

End Class
