Imports Attendance_Demon
Imports Attendance_Demon.DataDemonDataSetTableAdapters

''' <summary>
''' The typed data layer: each table adapter's public calls run against the tables of
''' db/schema.sql, and what they write is read back from the database.
''' </summary>
Public Class TableAdapterTests
    ' A time with fractional seconds, as Now gives the program.
    Private Shared ReadOnly Stamp As Date = New Date(2024, 3, 5, 19, 30, 15).AddTicks(1234560)

    ''' <summary>
    ''' Rows go under events 5 and 6 of customer 1 and event 5 of customer 2, so each filtered query
    ''' has rows it must skip.
    ''' </summary>
    <Fact>
    Public Sub AttendanceLinkAdapterRecordsChecksCountsAndReadsEventAttendance()
        Db.Reset()
        Dim adapter As New AttendanceLinkTableAdapter()
        Dim at = New Date(2024, 3, 5, 19, 30, 15)
        ' InsertAttendance takes event, customer and member in that order and returns the count of
        ' rows written.
        Assert.Equal(1, adapter.InsertAttendance(5, 1, 7, "A12", 1.5D, at, "clerk"))
        ' Passing Nothing writes NULL to IDNumber, CreditHours, TimeStamp and UserName, which the
        ' read below checks on member 8's row.
        adapter.InsertAttendance(5, 1, 8, Nothing, Nothing, Nothing, Nothing)
        adapter.InsertAttendance(6, 1, 9, "A13", 2D, at, "clerk")
        adapter.InsertAttendance(5, 2, 9, "B1", 2D, at, "clerk")

        ' Ordering by member puts member 7 first and the all-Nothing member 8 second, which the
        ' index checks below rely on.
        Dim written = Db.Rows("SELECT IDNumber, CreditHours, `TimeStamp`, UserName FROM AttendanceLink WHERE Attendance_EventID = 5 AND Customers_CustomerID = 1 ORDER BY MemberInformation_MemberID")
        Assert.Equal(2, written.Rows.Count)
        Assert.Equal("A12", written.Rows(0)("IDNumber"))
        Assert.Equal(1.5D, CDec(written.Rows(0)("CreditHours")))
        ' The time has whole seconds, so it reads back equal whatever fraction of a second the
        ' column keeps.
        Assert.Equal(at, written.Rows(0)("TimeStamp"))
        Assert.Equal("clerk", written.Rows(0)("UserName"))
        Assert.True(IsDBNull(written.Rows(1)("IDNumber")) AndAlso IsDBNull(written.Rows(1)("CreditHours")) AndAlso IsDBNull(written.Rows(1)("TimeStamp")))

        ' The count comes back as a nullable Long; member 9 is only under event 6 for customer 1
        ' and event 5 for customer 2, so this returns 0.
        Assert.Equal(1L, adapter.CheckRecordExists(5, 1, 7).Value)
        Assert.Equal(0L, adapter.CheckRecordExists(5, 1, 9).Value)
        ' Members 7 and 8 make 2; event 7 has no rows and still gives 0, not an empty value.
        Assert.Equal(2L, adapter.CountAttendance(5, 1).Value)
        Assert.Equal(0L, adapter.CountAttendance(7, 1).Value)

        Dim table As New DataDemonDataSet.AttendanceLinkDataTable()
        ' Fill returns the number of rows loaded, here event 5 of customer 1 only.
        Assert.Equal(2, adapter.Fill(table, 5, 1))
        Dim member7 = table.Select("MemberInformation_MemberID = 7").Single()
        Assert.Equal(1.5D, CDec(member7("CreditHours")))
        Assert.Equal("A12", member7("IDNumber"))
        ' GetData builds a new table from the same query; event 6 of customer 1 holds member 9
        ' alone.
        Dim other = adapter.GetData(6, 1)
        Assert.Equal(9, other.Rows.Cast(Of DataRow).Single()("MemberInformation_MemberID"))
    End Sub

    <Fact>
    Public Sub IncidentsAdapterReadsTheDayAndInsertsUpdatesDeletesAndSavesChanges()
        Db.Reset()
        Dim adapter As New IncidentsTableAdapter()
        Dim today = Date.Today
        ' Insert takes customer, description, dispatch date and time, close date and time, then
        ' the NFIRS number, and returns the count of rows written.
        Assert.Equal(1, adapter.Insert(1, "STRUCTURE FIRE", today, "14:05", today, "15:00", 2600001))
        ' 2600002 was dispatched yesterday but closed today, so the day's window still takes it;
        ' 2600003 lies wholly two days back.
        adapter.Insert(1, "ALARM", today.AddDays(-1), "23:50", today, "00:30", 2600002)
        adapter.Insert(1, "OLD CALL", today.AddDays(-2), "08:00", today.AddDays(-2), "09:00", 2600003)
        adapter.Insert(2, "OTHER DEPT", today, "10:00", today, "11:00", 2600004)
        ' Passing Nothing leaves every column but the customer NULL; its NULL IncidentNFIRS finds
        ' this row again below.
        adapter.Insert(1, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        Assert.Equal(5L, CLng(Db.Scalar("SELECT COUNT(*) FROM Incidents")))
        ' Insert takes no location values, so the address parts are set directly for the Address
        ' column.
        Db.Exec("UPDATE Incidents SET LocNumberPost = '12', LocStreetName = 'MAIN', LocStreetType = 'ST' WHERE IncidentNFIRS = 2600001")

        ' The day's window: dispatched or closed on the day, this customer only, by dispatch date.
        Dim table As New DataDemonDataSet.IncidentsDataTable()
        Assert.Equal(2, adapter.Fill(table, 1, today, today))
        ' Sorting by dispatch date puts yesterday's 2600002 before today's 2600001; 2600003,
        ' customer 2's row and the dateless row are left out.
        Assert.Equal({2600002, 2600001}, table.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("IncidentNFIRS"))).ToArray())
        Dim fire = table.Rows(1)
        ' Address joins number, street name and street type: "12", "MAIN" and "ST" give "12  MAIN
        ' ST", two spaces after the number.
        Assert.Equal("12  MAIN ST", fire("Address"))
        Assert.Equal(today, fire("DispatchDateNFIRS"))
        Assert.Equal("14:05", fire("DispatchTimeNFIRS"))
        Dim fireId = CInt(fire("IncidentID"))
        Assert.Equal(fireId, CInt(Db.Scalar("SELECT IncidentID FROM Incidents WHERE IncidentNFIRS = 2600001")))

        ' Update with row values and original values (a DATE matches a DateTime of that day); stale originals change nothing.
        Assert.Equal(0, adapter.Update(1, "WRONG", today, "14:05", today, "16:10", 2600001, fireId, 1, "NOT SO", today, "14:05", today, "15:00", 2600001))
        ' The first seven values are the new row, then the IncidentID, then the originals; the
        ' failed call above held "NOT SO" as the original description. The original dispatch date
        ' here is today at 14:06, since 14.1 hours is 14 hours 6 minutes, and the row still
        ' matches.
        Assert.Equal(1, adapter.Update(1, "STRUCTURE FIRE OUT", today, "14:05", today, "16:10", 2600001, fireId, 1, "STRUCTURE FIRE", today.AddHours(14.1), "14:05", today, "15:00", 2600001))
        Dim row = Db.Rows("SELECT IncidentDescription, CloseTimeNFIRS FROM Incidents WHERE IncidentID = @p0", fireId).Rows(0)
        Assert.Equal("STRUCTURE FIRE OUT", row("IncidentDescription"))
        Assert.Equal("16:10", row("CloseTimeNFIRS"))
        ' Original NULLs match through the IsNull flags.
        Dim emptyId = CInt(Db.Scalar("SELECT IncidentID FROM Incidents WHERE IncidentNFIRS IS NULL"))
        ' The new close date and time stay NULL; every original but the customer is Nothing,
        ' matching the row's NULL columns.
        Assert.Equal(1, adapter.Update(1, "FILLED IN", today, "12:00", Nothing, Nothing, 2600005, emptyId, 1, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing))
        Assert.Equal("FILLED IN", Db.Scalar("SELECT IncidentDescription FROM Incidents WHERE IncidentID = @p0", emptyId))

        ' Delete with original values.
        Dim oldId = CInt(Db.Scalar("SELECT IncidentID FROM Incidents WHERE IncidentNFIRS = 2600003"))
        ' Delete takes the IncidentID first and then every original value, which must all match
        ' for the row to go.
        Assert.Equal(1, adapter.Delete(oldId, 1, "OLD CALL", today.AddDays(-2), "08:00", today.AddDays(-2), "09:00", 2600003))
        Assert.Equal(0L, CLng(Db.Scalar("SELECT COUNT(*) FROM Incidents WHERE IncidentID = @p0", oldId)))

        ' A changed DataTable: an edit, a new row and a deleted row are written.
        table = adapter.GetData(1, today, today)
        ' 2600003 is gone, and was outside the window anyway, so the fresh table holds 2600001 and
        ' 2600002.
        table.Select("IncidentNFIRS = 2600001").Single()("CloseTimeNFIRS") = "17:00"
        table.Select("IncidentNFIRS = 2600002").Single().Delete()
        ' IncidentID is left unset on the new row; the database assigns it on insert.
        Dim added = table.NewRow()
        added("Customers_CustomerID") = 1
        added("IncidentDescription") = "MVA"
        ' Stamp carries a time and fractional seconds, but only its date is kept, as the check on
        ' Stamp.Date below shows.
        added("DispatchDateNFIRS") = Stamp
        added("DispatchTimeNFIRS") = "19:30"
        added("IncidentNFIRS") = 2600006
        table.Rows.Add(added)
        ' Update returns 3: one modified, one deleted and one added row, each written by its own
        ' command.
        Assert.Equal(3, adapter.Update(table))
        Assert.Equal("17:00", Db.Scalar("SELECT CloseTimeNFIRS FROM Incidents WHERE IncidentNFIRS = 2600001"))
        Assert.Equal(0L, CLng(Db.Scalar("SELECT COUNT(*) FROM Incidents WHERE IncidentNFIRS = 2600002")))
        Dim mva = Db.Rows("SELECT IncidentID, DispatchDateNFIRS FROM Incidents WHERE IncidentNFIRS = 2600006").Rows(0)
        Assert.Equal(Stamp.Date, mva("DispatchDateNFIRS"))
    End Sub

    ''' <summary>
    ''' Rows go under incidents 40 and 41 of customer 1 and incident 40 of customer 2, so the counts
    ''' and filters have rows to skip.
    ''' </summary>
    <Fact>
    Public Sub IncidentAttendanceAdapterRecordsChecksCountsAndSavesAttendance()
        Db.Reset()
        Dim adapter As New IncidentAttendanceTableAdapter()
        ' As the attendance screen saves a swipe: Now and a Boolean for OmitFromLosap.
        Assert.Equal(0L, adapter.CheckRecordExists(40, 1, 7).Value)
        ' InsertAttendance takes customer, incident and member in that order, while
        ' CheckRecordExists takes incident, customer and member.
        Assert.Equal(1, adapter.InsertAttendance(1, 40, 7, "2600001", "A12", "E1", "FF", Stamp, "clerk", False))
        Assert.Equal(1L, adapter.CheckRecordExists(40, 1, 7).Value)
        Assert.Equal(0L, adapter.CheckRecordExists(40, 1, 8).Value)
        ' Insert takes OmitFromLosap as a UInt64, here 1UL, where InsertAttendance took a Boolean.
        Assert.Equal(1, adapter.Insert(1, 40, 8, "2600001", "A13", Nothing, Nothing, Nothing, Nothing, 1UL))
        adapter.Insert(1, 41, 7, "2600002", "A12", "E1", "FF", Stamp, "clerk", 0UL)
        adapter.Insert(2, 40, 9, "2600001", "B1", "E9", "FF", Stamp, "clerk", 0UL)
        Assert.Equal(2L, adapter.CountAttendance(40, 1).Value)

        ' Adding 0 turns the OmitFromLosap bit into a number so it compares as a Long.
        Dim written = Db.Rows("SELECT IncidentNumber, IdNumber, ApparatusName, Position, `TimeStamp`, UserName, OmitFromLosap + 0 AS Omit FROM IncidentAttendance WHERE Incidents_IncidentID = 40 AND Customers_CustomerID = 1 ORDER BY MemberInformation_MemberID")
        Assert.Equal("2600001", written.Rows(0)("IncidentNumber"))
        Assert.Equal("A12", written.Rows(0)("IdNumber"))
        Assert.Equal("E1", written.Rows(0)("ApparatusName"))
        Assert.Equal("FF", written.Rows(0)("Position"))
        ' Stamp, fractional seconds included, reads back equal to what was written.
        Assert.Equal(Stamp, written.Rows(0)("TimeStamp"))
        Assert.Equal(0L, CLng(written.Rows(0)("Omit")))
        Assert.True(IsDBNull(written.Rows(1)("ApparatusName")) AndAlso IsDBNull(written.Rows(1)("TimeStamp")))
        Assert.Equal(1L, CLng(written.Rows(1)("Omit")))

        Dim table As New DataDemonDataSet.IncidentAttendanceDataTable()
        ' This Fill takes no filter, so it loads all four rows, customer 2's among them.
        Assert.Equal(4, adapter.Fill(table))
        Dim swipe = table.Select("Incidents_IncidentID = 40 AND MemberInformation_MemberID = 7").Single()
        ' In the typed table OmitFromLosap comes back as a UInt64, 0 for the False that
        ' InsertAttendance was given.
        Assert.Equal(0UL, swipe("OmitFromLosap"))
        Assert.Equal(Stamp, swipe("TimeStamp"))
        Dim swipeId = CInt(swipe("IncidentAttendanceID"))

        ' Update with row values and the originals the caller holds (its Now included); stale originals change nothing.
        Assert.Equal(0, adapter.Update(1, 40, 7, "2600001", "A12", "E2", "OIC", Stamp, "clerk", 1UL, swipeId, 1, 40, 7, "2600001", "A12", "E1", "FF", Stamp, "clerk", 1UL))
        ' This differs from the failed call only in the original OmitFromLosap: the stored value
        ' is 0, so 0UL matches and 1UL did not.
        Assert.Equal(1, adapter.Update(1, 40, 7, "2600001", "A12", "E2", "OIC", Stamp, "clerk", 1UL, swipeId, 1, 40, 7, "2600001", "A12", "E1", "FF", Stamp, "clerk", 0UL))
        Dim row = Db.Rows("SELECT ApparatusName, Position, OmitFromLosap + 0 AS Omit FROM IncidentAttendance WHERE IncidentAttendanceID = @p0", swipeId).Rows(0)
        Assert.Equal("E2", row("ApparatusName"))
        Assert.Equal("OIC", row("Position"))
        Assert.Equal(1L, CLng(row("Omit")))
        ' Original NULLs match through the IsNull flags.
        Dim nullsId = CInt(Db.Scalar("SELECT IncidentAttendanceID FROM IncidentAttendance WHERE MemberInformation_MemberID = 8"))
        ' The originals hold Nothing for apparatus, position, timestamp and user, and 1UL for
        ' OmitFromLosap as inserted.
        Assert.Equal(1, adapter.Update(1, 40, 8, "2600001", "A13", "T1", "DRIVER", Stamp, "clerk", 0UL, nullsId, 1, 40, 8, "2600001", "A13", Nothing, Nothing, Nothing, Nothing, 1UL))
        Assert.Equal("T1", Db.Scalar("SELECT ApparatusName FROM IncidentAttendance WHERE IncidentAttendanceID = @p0", nullsId))

        ' Delete with original values.
        Assert.Equal(1, adapter.Delete(swipeId, 1, 40, 7, "2600001", "A12", "E2", "OIC", Stamp, "clerk", 1UL))
        ' The row goes only because every original matched, the values written by the update above
        ' included.
        Assert.Equal(0L, adapter.CheckRecordExists(40, 1, 7).Value)

        ' A changed DataTable: an edit, a new row and a deleted row are written.
        table = adapter.GetData()
        ' After the delete the table holds member 8 and member 9 under incident 40 and member 7
        ' under incident 41.
        table.Select("MemberInformation_MemberID = 8").Single()("Position") = "OIC"
        table.Select("Incidents_IncidentID = 41").Single().Delete()
        Dim added = table.NewRow()
        added("Customers_CustomerID") = 1
        added("Incidents_IncidentID") = 40
        added("MemberInformation_MemberID") = 10
        added("IdNumber") = "A20"
        added("TimeStamp") = Stamp
        added("OmitFromLosap") = 0UL
        table.Rows.Add(added)
        ' Update returns 3: the changed position, the deleted incident 41 row and the added member
        ' 10.
        Assert.Equal(3, adapter.Update(table))
        Assert.Equal("OIC", Db.Scalar("SELECT Position FROM IncidentAttendance WHERE MemberInformation_MemberID = 8"))
        Assert.Equal(0L, CLng(Db.Scalar("SELECT COUNT(*) FROM IncidentAttendance WHERE Incidents_IncidentID = 41")))
        ' Members 8 and 10 now make incident 40's count for customer 1.
        Assert.Equal(2L, adapter.CountAttendance(40, 1).Value)
        Assert.Equal(Stamp, Db.Scalar("SELECT `TimeStamp` FROM IncidentAttendance WHERE MemberInformation_MemberID = 10"))
    End Sub

    ''' <summary>
    ''' The ADI importer saves through TableAdapterManager.UpdateAll, which is tested last.
    ''' </summary>
    <Fact>
    Public Sub RegisteredComputersAdapterReadsWritesAndSavesThroughTableAdapterManager()
        Db.Reset()
        Dim adapter As New RegisteredComputersTableAdapter()
        Dim authorized = New Date(2024, 1, 15)
        ' The last two UInt64 values are Active and RFIDinstalled, read back below as 1 and 0.
        Assert.Equal(1, adapter.Insert(1, "CPU-1", "12345", "photo.jpg", "C:\ADI\log.mdb", Stamp, "FIRE-PC", "chief", "admin", authorized, 1UL, 0UL))
        ' CPU-2 gives only customer, registration, FDID and machine name, leaving the other
        ' columns NULL.
        adapter.Insert(1, "CPU-2", "12345", Nothing, Nothing, Nothing, "FIRE-PC", Nothing, Nothing, Nothing, Nothing, Nothing)
        Dim written = Db.Rows("SELECT idRegisteredComputers, AdiPath, LastConnection, AuthorizationDate, Active + 0 AS Active, RFIDinstalled + 0 AS RFID FROM RegisteredComputers WHERE RegisteredComputers = 'CPU-1'").Rows(0)
        Assert.Equal("C:\ADI\log.mdb", written("AdiPath"))
        Assert.Equal(Stamp, written("LastConnection"))
        Assert.Equal(authorized, written("AuthorizationDate"))
        Assert.Equal(1L, CLng(written("Active")))
        Assert.Equal(0L, CLng(written("RFID")))
        Dim id = CInt(written("idRegisteredComputers"))

        ' This computer's row, by customer, registration and machine name.
        Dim table As New DataDemonDataSet.RegisteredComputersDataTable()
        ' Fill matches customer, registration and machine name, so CPU-2 is left out and one row
        ' loads.
        Assert.Equal(1, adapter.Fill(table, 1, "CPU-1", "FIRE-PC"))
        Assert.Equal(1UL, table.Rows(0)("Active"))
        Assert.Equal(authorized, table.Rows(0)("AuthorizationDate"))
        ' The same registration and machine under customer 2 find nothing.
        Assert.Equal(0, adapter.GetData(2, "CPU-1", "FIRE-PC").Rows.Count)

        ' Update with row values and original values; stale originals change nothing.
        Assert.Equal(0, adapter.Update(1, "CPU-1", "12345", "photo.jpg", "D:\ADI\log.mdb", Stamp, "FIRE-PC", "chief", "admin", authorized, 1UL, 1UL, id, 1, "CPU-1", "12345", "photo.jpg", "C:\ADI\log.mdb", Stamp, "FIRE-PC", "chief", "admin", authorized, 0UL, 0UL))
        ' This differs from the failed call only in the original Active, 1UL as stored, and it
        ' also sets RFIDinstalled to 1.
        Assert.Equal(1, adapter.Update(1, "CPU-1", "12345", "photo.jpg", "D:\ADI\log.mdb", Stamp, "FIRE-PC", "chief", "admin", authorized, 1UL, 1UL, id, 1, "CPU-1", "12345", "photo.jpg", "C:\ADI\log.mdb", Stamp, "FIRE-PC", "chief", "admin", authorized, 1UL, 0UL))
        Dim row = Db.Rows("SELECT AdiPath, RFIDinstalled + 0 AS RFID FROM RegisteredComputers WHERE idRegisteredComputers = @p0", id).Rows(0)
        Assert.Equal("D:\ADI\log.mdb", row("AdiPath"))
        Assert.Equal(1L, CLng(row("RFID")))

        ' Delete with original values, NULLs included.
        Dim id2 = CInt(Db.Scalar("SELECT idRegisteredComputers FROM RegisteredComputers WHERE RegisteredComputers = 'CPU-2'"))
        ' The NULL originals are passed as Nothing, and the row still matches and is deleted.
        Assert.Equal(1, adapter.Delete(id2, 1, "CPU-2", "12345", Nothing, Nothing, Nothing, "FIRE-PC", Nothing, Nothing, Nothing, Nothing, Nothing))
        Assert.Equal(0L, CLng(Db.Scalar("SELECT COUNT(*) FROM RegisteredComputers WHERE idRegisteredComputers = @p0", id2)))

        ' As the ADI importer saves an edited AdiPath: the row in the DataSet, TableAdapterManager.UpdateAll.
        Dim data As New DataDemonDataSet()
        adapter.Fill(data.RegisteredComputers, 1, "CPU-1", "FIRE-PC")
        ' Only the RegisteredComputers adapter is set, so UpdateAll writes that table alone.
        Dim manager As New TableAdapterManager With {.RegisteredComputersTableAdapter = adapter, .UpdateOrder = TableAdapterManager.UpdateOrderOption.InsertUpdateDelete}
        data.RegisteredComputers.Rows(0)("AdiPath") = "E:\ADI\log.mdb"
        ' UpdateAll returns the count of rows written, here the one edited AdiPath.
        Assert.Equal(1, manager.UpdateAll(data))
        Assert.Equal("E:\ADI\log.mdb", Db.Scalar("SELECT AdiPath FROM RegisteredComputers WHERE idRegisteredComputers = @p0", id))
    End Sub
End Class
