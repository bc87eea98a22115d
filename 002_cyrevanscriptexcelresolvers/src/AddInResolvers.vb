#If Not Excel_Bindings Then


#End If
