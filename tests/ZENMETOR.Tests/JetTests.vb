Public Class JetTests
    <Fact>
    Public Sub Jet_Regeln_wie_die_SQL_des_Programms_sie_braucht()
        Dim f = Starte()
        Try
            ' A text with a German decimal comma goes into a number column as a number; ids count up.
            EXECUTE_SQL("insert into Racelog (datum, driver, lapnumber, laptimesec) values ('2014-11-15', 'A', '3', '95,123')")
            EXECUTE_SQL("insert into Racelog (datum, driver, lapnumber, laptimesec) values ('2014-11-15', 'A', '4', '96,5')")
            Assert.Equal("191,623", Wert("select sum(laptimesec) as ergebnis from racelog"))
            Assert.Equal("2", Wert("select max(id) as ergebnis from racelog"))
            Assert.Equal("0", Wert("select kumuliert as ergebnis from racelog"))
            ' "\" divides whole numbers.
            EXECUTE_SQL("insert into result (driver, laps, sec2winner) values ('A', 10, 200)")
            EXECUTE_SQL("update result set lapscalc = laps - (sec2winner \ 90.4) where sec2winner > 90.4")
            Assert.Equal("8", Wert("select lapscalc as ergebnis from result"))
            ' "delete * from" is Jet's delete.
            EXECUTE_SQL("delete * from racelog where driver = 'A'")
            Assert.Equal("0", Wert("select count(*) as ergebnis from racelog"))
            ' NULL and an empty result both leave ERGEBNIS at "0".
            ERGEBNIS = "x"
            Assert.Equal("0", Wert("select max(lapnumber) as ergebnis from racelog"))
            ERGEBNIS = "x"
            Assert.Equal("0", Wert("select driver as ergebnis from result where driver = 'B'"))
        Finally
            Schliesse(f)
        End Try
    End Sub
End Class
