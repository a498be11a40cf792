using System;
using System.Diagnostics;
using System.Runtime.InteropServices;
using Xunit;

namespace AdminPrograms.Tests
{
	// 030 AdminTools.exe started as a process on a new database: Return in the user box, Return in the password
	// box (Accedi), the login refuses for the missing licence data, Return on the refusal's OK; then the process ends.
	public class AdminToolsRifiutoTests
	{
		[Fact]
		public void AdminTools_FinisceDopoIlRifiutoDellaLicenza()
		{
			TestDatabase.Crea();
			ProcessStartInfo psi = new ProcessStartInfo("mono", "AdminTools.exe")
			{
				WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory, UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true
			};
			// A display of its own, so the keys go to no other test's windows.
			string schermo = ":" + (400 + Process.GetCurrentProcess().Id % 500);
			psi.EnvironmentVariables["DISPLAY"] = schermo;
			Process xvfb = Process.Start(new ProcessStartInfo("Xvfb", schermo + " -nolisten tcp") { UseShellExecute = false });
			try
			{
				IntPtr prova = IntPtr.Zero;
				for (int i = 0; i < 50 && (prova = XOpenDisplay(schermo)) == IntPtr.Zero; i++)
					System.Threading.Thread.Sleep(200);
				Assert.NotEqual(IntPtr.Zero, prova);
				XCloseDisplay(prova);
				Process p = Process.Start(psi);
				p.OutputDataReceived += (s, e) => { };
				p.ErrorDataReceived += (s, e) => { };
				p.BeginOutputReadLine();
				p.BeginErrorReadLine();
				for (int i = 0; i < 60 && !p.WaitForExit(1000); i++)
					Invio(schermo);
				bool finito = p.HasExited;
				if (!finito) p.Kill();
				Assert.True(finito, "AdminTools.exe is still running after the refusal's OK");
			}
			finally
			{
				xvfb.Kill();
			}
		}

		// Return pressed in the newest window shown on the test's X display (top of the stacking order, mapped and
		// named: the login, then its refusal), sent to the client that made it (there is no window manager to focus it).
		private static void Invio(string schermo)
		{
			IntPtr display = XOpenDisplay(schermo);
			try
			{
				IntPtr root = XDefaultRootWindow(display), r, parent, figli, nome;
				uint n;
				XQueryTree(display, root, out r, out parent, out figli, out n);
				IntPtr attributi = Marshal.AllocHGlobal(256);
				for (int i = (int)n - 1; i >= 0; i--)
				{
					IntPtr w = Marshal.ReadIntPtr(figli, i * IntPtr.Size);
					XGetWindowAttributes(display, w, attributi);
					if (Marshal.ReadInt32(attributi, 92) != 2 || XFetchName(display, w, out nome) == 0) continue; // map_state IsViewable
					XFree(nome);
					XKeyEvent ev = new XKeyEvent { type = 2, display = display, window = w, root = root, keycode = XKeysymToKeycode(display, (IntPtr)0xff0d), same_screen = 1 };
					XSendEvent(display, w, 1, IntPtr.Zero, ref ev); // KeyPress
					ev.type = 3;
					XSendEvent(display, w, 1, IntPtr.Zero, ref ev); // KeyRelease
					break;
				}
				Marshal.FreeHGlobal(attributi);
				if (figli != IntPtr.Zero) XFree(figli);
				XFlush(display);
			}
			finally
			{
				XCloseDisplay(display);
			}
		}

		[StructLayout(LayoutKind.Sequential, Size = 192)]
		private struct XKeyEvent
		{
			public int type; public IntPtr serial; public int send_event; public IntPtr display; public IntPtr window, root, subwindow, time;
			public int x, y, x_root, y_root; public uint state, keycode; public int same_screen;
		}

		[DllImport("libX11.so.6")] private static extern IntPtr XOpenDisplay(string name);
		[DllImport("libX11.so.6")] private static extern int XCloseDisplay(IntPtr display);
		[DllImport("libX11.so.6")] private static extern int XQueryTree(IntPtr display, IntPtr w, out IntPtr root, out IntPtr parent, out IntPtr children, out uint n);
		[DllImport("libX11.so.6")] private static extern int XGetWindowAttributes(IntPtr display, IntPtr w, IntPtr attributes);
		[DllImport("libX11.so.6")] private static extern int XFetchName(IntPtr display, IntPtr w, out IntPtr name);
		[DllImport("libX11.so.6")] private static extern int XFree(IntPtr data);
		[DllImport("libX11.so.6")] private static extern IntPtr XDefaultRootWindow(IntPtr display);
		[DllImport("libX11.so.6")] private static extern byte XKeysymToKeycode(IntPtr display, IntPtr keysym);
		[DllImport("libX11.so.6")] private static extern int XSendEvent(IntPtr display, IntPtr window, int propagate, IntPtr mask, ref XKeyEvent ev);
		[DllImport("libX11.so.6")] private static extern int XFlush(IntPtr display);
	}
}
