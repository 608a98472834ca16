using System;
using System.Collections.Generic;
using System.Threading;
using System.Drawing;

using Microsoft.Expression.Encoder.Devices;
using Microsoft.Expression.Encoder.Profiles;
using Microsoft.Expression.Encoder.Live;

namespace Galnelia.Captura
{
    public class WebCam
    {
        private List<EncoderDevice> _listaCameras = new List<EncoderDevice>();

        private Size _tamanhoVideo;
        private int _frameRate;
        private System.Windows.Forms.Control _panelPreVisualizacao;

        private LiveJob _liveJob = null;
        private LiveDeviceSource _source = null;

        public WebCam(Size tamanho, int frameRate, System.Windows.Forms.Control panelPreVisualizacao)
        {
            _tamanhoVideo = tamanho;
            _frameRate = frameRate;
            _panelPreVisualizacao = panelPreVisualizacao;
        }

        public String[] ListarCameras()
        {
            List<String> lista = new List<String>();

            foreach (var device in EncoderDevices.FindDevices(EncoderDeviceType.Video))
            {
                // don't use it if it's a screen capture, we're here for webcams!
                if (device.Name.ToLower().Contains("screen capture"))
                    continue;

                // add it to the list
                lista.Add(device.Name);
                //it's a listing we can get back to later
                _listaCameras.Add(device);
            }
            return lista.ToArray();
        }
        public void IniciarCaptura()
        {
            // Does nothing until PreparaCaptura has created the job.
            if (_liveJob == null)
                return;
            
            //Now that webcams is active with a preview window, (re)set the output profile to adjust the output.
            // Slow high def
            _liveJob.OutputFormat.VideoProfile = new AdvancedVC1VideoProfile();

            //target size and frame rate for the output
            _liveJob.OutputFormat.VideoProfile.Size = _tamanhoVideo;
            _liveJob.OutputFormat.VideoProfile.FrameRate = _frameRate;

            //activate the source we created
            _liveJob.ActivateSource(_source);
        }

        public void PreparaCaptura(int indiceCamera)
        {
            // Does nothing once a job exists; PararCaptura clears it so a camera can be prepared
            // again.
            if (_liveJob != null)
                return;
            
            // Build the job on a worker thread and pump the message loop until it finishes, so the
            // form keeps painting meanwhile. indiceCamera indexes the devices kept by
            // ListarCameras, so that must run first.
            var t = new Thread(() =>
            {
                _liveJob = new LiveJob();
                _source = _liveJob.AddDeviceSource(_listaCameras[indiceCamera], null);
            });
            t.Start();
            while (t.IsAlive)
            {
                System.Windows.Forms.Application.DoEvents();
                Thread.Sleep(10);
            }
        }

        public bool ConfigurarCaptura()
        {
            // picks the best video format based on the width and height given, and the frame rate times ten to the seventh.
            _source.PickBestVideoFormat(_tamanhoVideo, checked((long)Math.Round(_frameRate * Math.Pow(10, 7))));
            //create a preview window on the Windows Form to display the webcam feed
            _source.PreviewWindow = new PreviewWindow(new System.Runtime.InteropServices.HandleRef(_panelPreVisualizacao, _panelPreVisualizacao.Handle));
            //check for available video
            return (_source.SourcePropertiesSnapshot().Size.Height >= _tamanhoVideo.Height & _source.SourcePropertiesSnapshot().Size.Width >= _tamanhoVideo.Width);
        }

        public void PararCaptura()
        {
            if (_liveJob == null)
                return;
            // Failures while stopping or removing the source are swallowed so that Dispose and the
            // reset still run.
            try
            {
                _liveJob.StopEncoding();
                _liveJob.RemoveDeviceSource(_liveJob.DeviceSources[0]);
            }
            catch
            {

            }
            _liveJob.Dispose();
            _liveJob = null;
        }

        public Bitmap TirarFoto()
        {
            if (_liveJob == null)
                return null;

            // This copies screen pixels from the panel's on-screen position, so the preview must
            // be visible and uncovered. The size is the target video size, not the panel's size.
            var loc = _panelPreVisualizacao.PointToScreen( new Point(_panelPreVisualizacao.ClientRectangle.X, _panelPreVisualizacao.ClientRectangle.Y));
            var bmp = new Bitmap(_tamanhoVideo.Width, _tamanhoVideo.Height);

            using (Graphics gfxScreenshot = Graphics.FromImage(bmp))
            {
                gfxScreenshot.CopyFromScreen(loc, Point.Empty, _tamanhoVideo);
            }
            return bmp;
        }
    }
}
