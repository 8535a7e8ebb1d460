' Calls the library parts that no program here uses (the helper library and the security
' library's DES and RSA) on input it makes, and prints what comes back.
Module Beispiel

    Sub Main()
        ' Encrypts a string to bytes, then decrypts those bytes back, so the printed text should
        ' match the input.
        Dim des As New clsDES
        Dim desBytes() As Byte = des.DESEncrypt("Hallo DES")
        Console.WriteLine("DES:        {0} bytes -> {1}", desBytes.Length, des.DESDecrypt(desBytes))

        Dim rsa As New clsRSA
        ' The RSA pair works the same way: PWRSAVS gives bytes and PWRSAES turns them back into
        ' text.
        Dim rsaBytes() As Byte = rsa.PWRSAVS("Hallo RSA")
        Console.WriteLine("RSA:        {0} bytes -> {1}", rsaBytes.Length, rsa.PWRSAES(rsaBytes))

        Dim zeilen As Object() = {New Object() {"b", 2}, New Object() {"a", 3}, New Object() {"b", 1}}
        ' The plain constructor sorts on every column in ascending order. The rows b2, a3, b1 come
        ' out as "a3 b1 b2".
        Dim sortiert = New clsArrayHelper.MultiSort(zeilen).Sort()
        Console.WriteLine("MultiSort:  {0}", String.Join(" ", sortiert.Select(Function(z) z(0).ToString & z(1).ToString)))
        ' 3723000 ms is 1 h, 2 min and 3 s, so this prints 1:02:03.
        Console.WriteLine("Zeit:       {0}", clsDateTimeToString.MSinTimeHMS(3723000))
        Console.WriteLine("E-Mail:     {0} {1}", clsFormatChecker.IsEmail("info@privavio.de"), clsFormatChecker.IsEmail("keine"))

        Dim ordner As String = Path.Combine(Path.GetTempPath, "beispiel_" & Guid.NewGuid.ToString("N"))
        ' The INI file goes in a subfolder, so FindFileRecursive must descend to find it.
        Directory.CreateDirectory(Path.Combine(ordner, "Unter"))
        Dim ini As String = Path.Combine(ordner, "Unter", "beispiel.ini")
        clsINI_RW.AddToINI("Start", "Zaehler", "1", ini)
        clsINI_RW.WriteSection("Farben", {"rot=1", "gruen=2"}, ini)
        Console.WriteLine("INI:        {0} | {1} | {2}", clsINI_RW.GetFromINI("Start", "Zaehler", "0", ini),
                          String.Join(",", clsINI_RW.GetSectionNames(ini)), String.Join(",", clsINI_RW.GetSection("Farben", ini)))
        Console.WriteLine("Gefunden:   {0}", clsIO.FindFileRecursive(ordner, "beispiel.ini") IsNot Nothing)

        Dim lizenz As New clsCL(Guid.NewGuid, ordner, GetType(clsCL).Assembly)
        lizenz.StartCheck()
        ' Unlike the tests, this polls with no time limit until the check that runs in the
        ' background reports Checked.
        Do Until lizenz.Checked
            Threading.Thread.Sleep(50)
        Loop
        Console.WriteLine("Lizenz:     Demo {0}, freigegeben {1}", lizenz.IstDemo, lizenz.IstFreigegeben(DayOfWeek.Monday, False))
    End Sub

End Module
