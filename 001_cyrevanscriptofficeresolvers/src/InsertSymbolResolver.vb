' Provides an InsertSymbol script element for TextRange2 values. It calls the wrapped range's
' InsertSymbol and returns the result wrapped again as a TextRange2 value, so further elements can
' act on it. Metadata declares three parameters: font name, character number and a tri-state
' Unicode flag. Execute chooses between a two-argument and a three-argument call by the number of
' supplied arguments.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class InsertSymbolResolver
 Inherits AbstractOfficeResolver
 Protected Overrides Sub InitializeMetadata()
    Dim __act1 = New action_textrange2_insertsymbol(ResolverActionAttributes.None)


    Dim param1 = New ElementResolverParameter("FontName", StringType.Id, False)
    __act1.Add(param1)

    Dim param2 = New ElementResolverParameter("CharNumber", IntegerType.Id, False)
    __act1.Add(param2)

    ' Unicode is the third parameter, and Execute passes it only when three arguments are given.
    Dim param3 = New ElementResolverParameter("Unicode", OfficeMsoTriStateType.Id, False)
    __act1.Add(param3)
    _actions.Add(__act1)

 End Sub

 Public Overrides ReadOnly Property Name As String
  Get
   Return "InsertSymbol"
  End Get
 End Property

 Public Overrides ReadOnly Property SubjectTypeIds As String
  Get
   Return OfficeTextRange2Type.Id
  End Get
 End Property
 
 Public Overrides ReadOnly Property ResultTypeIds As String
  Get
   Return OfficeTextRange2Type.Id
  End Get
 End Property
 

 Public Shared ReadOnly Property Id As String
  Get
   Return "office.insertsymbol"
  End Get
 End Property

 Public Overrides ReadOnly Property TypeId As String
  Get
   Return Id
  End Get
 End Property

 
 Public Overrides ReadOnly Property ImageKeys As String
  Get
   Return "insertsymbol"
  End Get
 End Property

 
 Public Class action_textrange2_insertsymbol
     Inherits ElementResolverAction


     Public Sub New(attributes as ResolverActionAttributes)
         ' Subject and result type ids are both TextRange2, matching the outer class's
         ' SubjectTypeIds and ResultTypeIds.
         MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, OfficeTextRange2Type.Id)
     End Sub


     Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = OfficeTextRange2Type.Id
             Return True
         Else
             Return False
         End If
     End Function

     ''' <summary>
     ''' FontName (String)
     ''' CharNumber (Long)
     ''' Unicode (Optional [MsoTriState])
     ''' </summary>
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
        
        ' Two arguments call InsertSymbol without the Unicode flag, and three pass it. With any
        ' other count no call is made, and the existing accessor.result is returned without
        ' resolved being set.
        If accessor.Has2Params

            Dim target_obj = accessor.prev.result.Obj

            Dim fontName = ScriptUtils.ParseAccessorParam(accessor.param1)'As String
            Dim charNumber = ScriptUtils.ParseAccessorParam(accessor.param2)'As Long

            Dim result = target_obj.InsertSymbol(fontName, charNumber)

            ' The returned object is wrapped as a TextRange2 result, so the element's value is the
            ' range produced by the call rather than the subject range.
            accessor.result = OfficeTextRange2Type.Result(result)
            accessor.resolved = True
        ElseIf accessor.Has3Params

            Dim target_obj = accessor.prev.result.Obj

            Dim fontName = ScriptUtils.ParseAccessorParam(accessor.param1)'As String
            Dim charNumber = ScriptUtils.ParseAccessorParam(accessor.param2)'As Long
            Dim unicode = ScriptUtils.ParseAccessorParam(accessor.param3)'As Optional MsoTriState
             
            Dim result = target_obj.InsertSymbol(fontName, charNumber, unicode)

            accessor.result = OfficeTextRange2Type.Result(result)
            accessor.resolved = True
        End If


        Return accessor.result
    End Function
 End Class
End Class
