/*
 * Hosts a Windows service that runs two periodic jobs through FEGateway on System.Threading
 * timers. Main either hands the service to the Service Control Manager or, from a console or on
 * Unix, drives OnStart and OnStop by reflection. OnStart makes sure a shared FEGateway exists,
 * asks it to create its root folders and logs any failure. StartTimer then reads two minute
 * intervals from the gateway's settings and creates one timer for each positive interval. Each
 * timer callback builds its own FEGateway, runs one processing call and writes the outcome to the
 * console, and OnStop disposes both timers.
 */
using Lanveren.BusinessObject;
using System;
using System.ComponentModel;
using System.Configuration.Install;
using System.Reflection;
using System.ServiceProcess;
using System.Threading;

namespace VELTADEX.Svc
{
    public class VELTADEX_FEGateway : ServiceBase
    {
        /// <summary>
        /// Shared gateway created lazily in OnStart and used for folder setup and for reading
        /// settings; the timer callbacks do not use it.
        /// </summary>
        private FEGateway _feGateway;

        /// <summary>
        /// Timer for RunProc_1, which also uses it as its lock object.
        /// </summary>
        private System.Threading.Timer _timeExecuteProc_1;
        /// <summary>
        /// Last scheduled time and period in milliseconds applied by StartTimerExecute_proc_1,
        /// which skips Change when both match. They start at 0, so the first call with a nonzero
        /// period always reschedules.
        /// </summary>
        private double _scheduledTimeProc_1 = 0;
        private double _timeBetweenEachRunProc_1 = 0;

        /// <summary>
        /// Timer, lock object and cached schedule for the second job, kept exactly like the first
        /// job's fields above.
        /// </summary>
        private System.Threading.Timer _timeExecuteProc_2;
        private double _scheduledTimeProc_2 = 0;
        private double _timeBetweenEachRunProc_2 = 0;


        private IContainer components;

        public VELTADEX_FEGateway()
        {
            this.InitializeComponent();
        }

        public static void Main()
        {
            ServiceBase[] services = new ServiceBase[1] { new VELTADEX_FEGateway() };

            // UserInteractive is false when the Service Control Manager starts the process, and
            // ServiceBase.Run only works in that case, so a console launch goes through
            // RunInteractive instead.
            // Mono reports UserInteractive false always, and there is no Service Control Manager on Unix.
            if (Environment.UserInteractive || Environment.OSVersion.Platform == PlatformID.Unix)
            {
                RunInteractive(services);
            }
            else
            {
                ServiceBase.Run(services);
            }
        }



        /// <summary>
        /// StartTimer reads its settings through _feGateway, so the gateway is created first. A
        /// failed SDK_CreaRootCartelle is only logged, and the timers start anyway.
        /// </summary>
        protected override void OnStart(string[] args)
        {
            if (_feGateway == null)
            {
                _feGateway = new FEGateway();
            }
            string _stringError = null;
            if (!_feGateway.SDK_CreaRootCartelle(out _stringError))
            {
                _feGateway.SDK_ScriviLog(_stringError);
            }

            StartTimer();


            base.OnStart(args);
        }

        protected override void OnStop()
        {
            // we have to notify the periodic timer that it must dispose of
            //  the timer object to prevent indefinite event execution
            if (this._timeExecuteProc_1 != null)
            {
                _timeExecuteProc_1.Dispose();
            }
            if (this._timeExecuteProc_2 != null)
            {
                _timeExecuteProc_2.Dispose();
            }

            base.OnStop();
        }

        protected static void RunInteractive(ServiceBase[] servicesToRun)
        {
            Console.WriteLine("Services running in interactive mode.");
            Console.WriteLine();

            MethodInfo onStartMethod = typeof(ServiceBase).GetMethod("OnStart",
                BindingFlags.Instance | BindingFlags.NonPublic);
            foreach (ServiceBase serv in servicesToRun)
            {
                Console.Write("Starting {0}...", serv.ServiceName);
                // OnStart takes an argument array, so an empty string array is passed.
                onStartMethod.Invoke(serv, new object[] { new string[] { } });
                Console.Write("Started");
            }

            Console.WriteLine();
            Console.WriteLine();
            Console.WriteLine(
                "Press any key to stop the services and end the process...");
            Console.ReadKey();
            Console.WriteLine();

            MethodInfo onStopMethod = typeof(ServiceBase).GetMethod("OnStop",
                BindingFlags.Instance | BindingFlags.NonPublic);
            foreach (ServiceBase serv in servicesToRun)
            {
                Console.Write("Stopping {0}...", serv.ServiceName);
                onStopMethod.Invoke(serv, null);
                Console.WriteLine("Stopped");
            }

            Console.WriteLine("All services stopped.");
            // Keep the console alive for a second to allow the user to see the message.
            Thread.Sleep(1000);
        }

        protected void StartTimer()
        {
            int _hours = 0;
            int _minutes = 0;
            int _seconds = 0;

            int _intervalloMinFatture;
            // A missing or non-numeric setting makes TryParse leave 0, which disables the matching
            // timer below.
            Int32.TryParse(_feGateway.SDK_GetSetting("intervallo_min_fatture"), out _intervalloMinFatture);
            int _intervalloMinFattureRicevute;
            Int32.TryParse(_feGateway.SDK_GetSetting("intervallo_min_fatture_ricevute"), out _intervalloMinFattureRicevute);

            // Disposing any earlier timer before creating a new one keeps a repeated StartTimer
            // from leaving an old timer firing.
            if (this._timeExecuteProc_1 != null)
            {
                _timeExecuteProc_1.Dispose();
            }
            if (_intervalloMinFatture > 0)
            {
                // The constructor schedules the first run one interval away, but the call that
                // follows replaces that due time with its own.
                this._timeExecuteProc_1 = new System.Threading.Timer(new TimerCallback(RunProc_1), null, new TimeSpan(0, _intervalloMinFatture, _seconds), new TimeSpan(0, _intervalloMinFatture, 0));
                // With the scheduled time of zero built here and an interval of 30,
                // StartTimerExecute_proc_1 sets a due time of 1800001 ms and a period of 1800000
                // ms.
                StartTimerExecute_proc_1(new TimeSpan(_hours, _minutes, _seconds), new TimeSpan(0, (_intervalloMinFatture > 0 ? _intervalloMinFatture : 30), 0)); //30 min
            }

            if(this._timeExecuteProc_2 != null)
            {
                _timeExecuteProc_2.Dispose();
            }
            if (_intervalloMinFattureRicevute > 0)
            {
                this._timeExecuteProc_2 = new System.Threading.Timer(new TimerCallback(RunProc_2), null, new TimeSpan(0, _intervalloMinFattureRicevute, _seconds), new TimeSpan(0, _intervalloMinFattureRicevute, 0));
                StartTimerExecute_proc_2(new TimeSpan(_hours, _minutes, _seconds), new TimeSpan(0, (_intervalloMinFattureRicevute > 0 ? _intervalloMinFattureRicevute : 30), 0)); //30 min
            }
        }





        /// <summary>
        /// Reschedules the first timer only when the requested time or period differs from the
        /// cached values. Convert.ToInt32 rounds both values to whole milliseconds and throws
        /// OverflowException for values above Int32.MaxValue, about 24.8 days.
        /// </summary>
        protected void StartTimerExecute_proc_1(TimeSpan scheduledRunTime, TimeSpan timeBetweenEachRun)
        {
            if ((this._scheduledTimeProc_1 != scheduledRunTime.TotalMilliseconds) || (this._timeBetweenEachRunProc_1 != timeBetweenEachRun.TotalMilliseconds))
            {
                double _newIntervall;
                double _inputRun = 1;
                double _scheduledRunTime = scheduledRunTime.TotalMilliseconds;
                double _timeBetweenEachRun = timeBetweenEachRun.TotalMilliseconds;

                // If the scheduled time is under 1 ms, the first run waits one period plus the
                // shortfall, otherwise the scheduled time minus 1 ms. Example: scheduled 5000 ms
                // gives 4999 ms, and scheduled 0 with a period of 600000 gives 600001 ms.
                _newIntervall = _inputRun > _scheduledRunTime ? _timeBetweenEachRun + (_inputRun - _scheduledRunTime) : _scheduledRunTime - _inputRun;

                // This call needs _timeExecuteProc_1 to exist, so StartTimer calls this method
                // only after creating that timer.
                this._timeExecuteProc_1.Change(Convert.ToInt32(_newIntervall), Convert.ToInt32(_timeBetweenEachRun));

                this._scheduledTimeProc_1 = _scheduledRunTime;
                this._timeBetweenEachRunProc_1 = _timeBetweenEachRun;
            }
        }

        /// <summary>
        /// Runs on a thread-pool thread each period. Locking on the timer makes a run that outlasts
        /// the period wait for the previous run instead of overlapping it. Each run creates a fresh
        /// FEGateway, which the using block disposes when the run ends.
        /// </summary>
        protected void RunProc_1(Object state)
        {
            lock (_timeExecuteProc_1)
            {
                Console.WriteLine("Esecuzione Elaborazione Fatture Emesse");

                using (FEGateway _fegateway = new FEGateway())
                {
                    string _esitoSvc = null;
                    Console.WriteLine("SVC -> Esecuzione SDK_ElaboraFattureEmesse() iniziata ");
                    // The out string holds the error text when the call returns false and the
                    // result text when it returns true; both go only to the console.
                    if (!_fegateway.SDK_ElaboraFattureEmesse(out _esitoSvc))
                    {
                        Console.WriteLine("SVC -> Esecuzione SDK_ElaboraFattureEmesse() errore: " + _esitoSvc);
                    }
                    else
                    {
                        Console.WriteLine("SVC -> Esecuzione SDK_ElaboraFattureEmesse() terminata " + _esitoSvc);
                    }
                }
            }
        }








        /// <summary>
        /// Same scheduling rules as StartTimerExecute_proc_1, applied to the second timer and its
        /// cached values.
        /// </summary>
        protected void StartTimerExecute_proc_2(TimeSpan scheduledRunTime, TimeSpan timeBetweenEachRun)
        {
            if ((this._scheduledTimeProc_2 != scheduledRunTime.TotalMilliseconds) || (this._timeBetweenEachRunProc_2 != timeBetweenEachRun.TotalMilliseconds))
            {
                double _newIntervall;
                double _inputRun = 1;
                double _scheduledRunTime = scheduledRunTime.TotalMilliseconds;
                double _timeBetweenEachRun = timeBetweenEachRun.TotalMilliseconds;

                _newIntervall = _inputRun > _scheduledRunTime ? _timeBetweenEachRun + (_inputRun - _scheduledRunTime) : _scheduledRunTime - _inputRun;

                this._timeExecuteProc_2.Change(Convert.ToInt32(_newIntervall), Convert.ToInt32(_timeBetweenEachRun));

                this._scheduledTimeProc_2 = _scheduledRunTime;
                this._timeBetweenEachRunProc_2 = _timeBetweenEachRun;
            }
        }

        /// <summary>
        /// Same pattern as RunProc_1, calling SDK_ElaboraFattureRicevute under the second timer's
        /// lock.
        /// </summary>
        protected void RunProc_2(Object state)
        {
            lock (_timeExecuteProc_2)
            {
                Console.WriteLine("Esecuzione Elaborazione Fatture Ricevute");

                using (FEGateway _fegateway = new FEGateway())
                {
                    string _esitoSvc = null;
                    Console.WriteLine("SVC -> Esecuzione SDK_ElaboraFattureRicevute() iniziata ");
                    if (!_fegateway.SDK_ElaboraFattureRicevute(out _esitoSvc))
                    {
                        Console.WriteLine("SVC -> Esecuzione SDK_ElaboraFattureRicevute() errore: " + _esitoSvc);
                    }
                    else
                    {
                        Console.WriteLine("SVC -> Esecuzione SDK_ElaboraFattureRicevute() terminata " + _esitoSvc);
                    }
                }
            }
        }



        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.ServiceName = "FEGateway Servizio";

        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // Disposes only the components container, and only on explicit disposal; the timers
            // are released in OnStop instead.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }



        #endregion
    }
}
