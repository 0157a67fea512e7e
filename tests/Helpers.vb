<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Helpers
    ' A fresh ini holding only the given lines, and no log.
    Sub Fresh(ParamArray my_Lines As String())
        Init_Data()
        File.Delete(DAT_LOG)
        File.WriteAllLines(DAT_Config, my_Lines)
    End Sub

    ' Form_LED as My.Application's OnCreateMainForm takes it: the default instance of My.Forms.
    Function StartLED() As Form_LED
        Dim f As Form_LED = Global.Free_HDD_Led.My.MyProject.Forms.Form_LED
        f.Show()
        Return f
    End Function

    Sub Pump(ByVal my_ms As Integer)
        Dim t = Now.AddMilliseconds(my_ms)
        Do While Now < t
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub
End Module

Module Reflect
    ' A private field or the value of a private property of the object.
    Function Priv(ByVal my_Obj As Object, ByVal my_Name As String) As Object
        Dim fl = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
        Dim fi = my_Obj.GetType().GetField(my_Name, fl)
        If fi IsNot Nothing Then Return fi.GetValue(my_Obj)
        Return my_Obj.GetType().GetProperty(my_Name, fl).GetValue(my_Obj)
    End Function
End Module
