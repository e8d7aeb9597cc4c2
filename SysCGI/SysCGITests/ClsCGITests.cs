/*
 * Each test starts a ClsCameraServer on a loopback port found free, builds ClsCGI with its host
 * and credentials, and checks the OSD parameters that ClsOSD reads and writes. ClsOSD fetches the
 * OSD and TEMPOSD groups in its constructor, so values can be checked straight after construction.
 * After each write the tests call GetOSDs, because SetOSD and SetOSDs send to the server but leave
 * the local dictionaries as they were. A wrong password shows how failures surface: null
 * collections and false results.
 */
using System.Net;
using System.Net.Sockets;
using CameraServer;
using SysCGI;
using SysCGI.Param;
using Xunit;

namespace SysCGITests
{
    /// <summary>
    /// ClsCGI's OSD jobs as the program runs them, against the camera stand-in
    /// (stubs/CameraServer, device.xml) on a free loopback port.
    /// </summary>
    public class ClsCGITests
    {
        const string User = "admin";
        const string Password = "Cam-12345";

        static ClsCameraServer StartCamera()
        {
            // Port 0 lets the system choose a free port, which is read back and released before
            // the server binds it.
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            return new ClsCameraServer("127.0.0.1", port, User, Password);
        }

        [Fact]
        public void GetOSDsParsesBothGroups()
        {
            // Disposing the server at the end of the using block stops it before the next test
            // starts its own.
            using (var camera = StartCamera())
            {
                ClsOSD osd = new ClsCGI(camera.Host, User, Password).Param.OSD;
                Assert.Equal(5, osd.OSDs.Count);
                Assert.Equal("Gate 1", osd.OSDs["TEXT1"].Cont);
                Assert.Equal(1, osd.OSDs["TEXT1"].Enable);
                Assert.Equal(16, osd.OSDs["TEXT1"].Pos.X);
                Assert.Equal(520, osd.OSDs["TEXT1"].Pos.Y);
                Assert.Equal(1, osd.OSDOptions.EnTime);
                Assert.Equal("0xFFFFFF", osd.OSDOptions.OSDColor);
                // TempOSDs comes from the separate TEMPOSD request, so it holds its own TEXT1 next
                // to the OSD group's TEXT1.
                Assert.Equal("36.5C", osd.TempOSDs["TEXT1"].Cont);
                Assert.Equal(48, osd.TempOSDOptions.TimePos.Y);
            }
        }

        [Fact]
        public void SetOSDUpdatesOne()
        {
            using (var camera = StartCamera())
            {
                ClsOSD osd = new ClsCGI(camera.Host, User, Password).Param.OSD;
                // GetOSD returns a copy of the struct, so these edits change nothing in osd.OSDs
                // until it is read again.
                ClsOSD.OSDStructure text = osd.GetOSD("TEXT2");
                text.Enable = 1;
                text.Cont = "Dock 2";
                text.Pos.X = 100;

                Assert.True(osd.SetOSD(text));
                osd.GetOSDs();
                Assert.Equal("Dock 2", osd.OSDs["TEXT2"].Cont);
                Assert.Equal(1, osd.OSDs["TEXT2"].Enable);
                Assert.Equal(100, osd.OSDs["TEXT2"].Pos.X);
                // TEXT1 keeps its value, because SetOSD sends only the one item along with the
                // global options.
                Assert.Equal("Gate 1", osd.OSDs["TEXT1"].Cont);

                // A value containing "=" survives the round trip, because the parser splits each
                // item line only at its first "=".
                text.Cont = "Temp=25";
                Assert.True(osd.SetOSD(text));
                osd.GetOSDs();
                Assert.Equal("Temp=25", osd.OSDs["TEXT2"].Cont);
            }
        }

        // As CtlMonitor sends all CGI OSDs at once: unchecked ones go with Enable = 0.
        [Fact]
        public void SetOSDsUpdatesAll()
        {
            using (var camera = StartCamera())
            {
                ClsOSD osd = new ClsCGI(camera.Host, User, Password).Param.OSD;
                ClsOSD.OSDStructure first = osd.GetOSD("TEXT1"), second = osd.GetOSD("TEXT2");
                // An item sent with Enable 0 is switched off on the server while keeping its text.
                first.Enable = 0;
                second.Enable = 1;
                second.Cont = "Yard";

                Assert.True(osd.SetOSDs(new[] { first, second }));
                osd.GetOSDs();
                Assert.Equal(0, osd.OSDs["TEXT1"].Enable);
                Assert.Equal("Yard", osd.OSDs["TEXT2"].Cont);
            }
        }

        [Fact]
        public void WrongPasswordIsRefused()
        {
            using (var camera = StartCamera())
            {
                ClsOSD osd = new ClsCGI(camera.Host, User, "wrong-password").Param.OSD;
                // The failed read in the constructor is swallowed, so the dictionaries are never
                // created.
                Assert.Null(osd.OSDs);
                // With no dictionary, GetOSD returns a default item whose Token is null.
                Assert.Null(osd.GetOSD("TEXT1").Token);
                // SetOSD ignores the reply, so false here means the HTTP post threw.
                Assert.False(osd.SetOSD(new ClsOSD.OSDStructure { Token = "TEXT1", Cont = "x" }));
            }
        }
    }
}
