// Stand-in for the vision library's cameras (a device, so kept plain). There is no camera: the
// ini file names the kind of camera and the frame it delivers, read anew at each grab:
//   DeviceType=FHC3312      (a DeviceType name)
//   Image=frame.bmp         (relative to the ini file's folder)
using System;
using System.IO;
using FVIL.Data;

namespace FVIL.Video
{
    public enum DeviceType
    {
        Generic,
        USBMCONT50A,
        FHC3312,
        FHC3313,
    }

    public static class Function
    {
        /// <summary>Opens the camera that the ini file describes.</summary>
        public static CFviVideo CreateInstance(string ini)
        {
            string frame = null;
            DeviceType? type = null;
            string[] lines;
            try
            {
                lines = System.IO.File.ReadAllLines(ini);
            }
            catch (Exception ex)
            {
                throw new CFviException(CFviException.BadIniFile, "CreateInstance", ex.Message);
            }
            foreach (string line in lines)
            {
                if (line.Trim().Length == 0 || line.TrimStart().StartsWith(";") || line.TrimStart().StartsWith("["))
                    continue;
                string[] pair = line.Split(new[] { '=' }, 2);
                string key = pair[0].Trim(), value = pair.Length == 2 ? pair[1].Trim() : null;
                DeviceType parsed;
                if (key == "Image" && value != null)
                    frame = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(ini)), value);
                else if (key == "DeviceType" && Enum.TryParse(value, out parsed) && Enum.IsDefined(typeof(DeviceType), parsed))
                    type = parsed;
                else
                    throw new CFviException(CFviException.BadIniFile, "CreateInstance", "Bad line: " + line);
            }
            if (frame == null || type == null)
                throw new CFviException(CFviException.BadIniFile, "CreateInstance", "DeviceType and Image are needed.");
            switch (type.Value)
            {
                case DeviceType.FHC3312: return new CFviVideoFHC3312(frame);
                case DeviceType.FHC3313: return new CFviVideoFHC3313(frame);
                default: return new CFviVideo(type.Value, frame);
            }
        }
    }

    public class CFviVideo
    {
        private string m_frame;

        public DeviceType DeviceType { get; private set; }
        /// <summary>
        /// In this stub, Trigger and ExposureTime are only stored. A grab reads neither of them, so
        /// changing them never alters the frame loaded from the file, whereas on a real camera they
        /// set how the frame is taken.
        /// </summary>
        public uint Trigger { get; set; }
        /// <summary>In microseconds.</summary>
        public uint ExposureTime { get; set; } = 1000;

        internal CFviVideo(DeviceType type, string frame)
        {
            DeviceType = type;
            m_frame = frame;
        }

        /// <summary>Sizes the image to the camera's frame.</summary>
        public void ChangeImageSize(CFviImage image)
        {
            CFviImage frame = new CFviImage();
            GrabImageSync(frame);
            image.Resize(frame.HorzSize, frame.VertSize);
        }

        /// <summary>Copies the camera's current frame into the image.</summary>
        public void GrabImageSync(CFviImage image)
        {
            if (m_frame == null)
                throw new CFviException(CFviException.BadParameter, "GrabImageSync", "The camera is closed.");
            FVIL.File.Function.LoadImageFile(m_frame, image, PixelMode.Mono);
        }

        public void Close()
        {
            m_frame = null;
        }
    }

    /// <summary>Grabs into a locked image.</summary>
    public class CFviContinuousGrab
    {
        private readonly CFviVideo m_video;
        private CFviImage m_image;

        internal CFviContinuousGrab(CFviVideo video)
        {
            m_video = video;
        }

        public void MemoryLock(CFviImage image)
        {
            m_image = image;
        }

        /// <summary>Grabs count frames, one after another, into the locked image.</summary>
        public void GrabSync(int count)
        {
            if (m_image == null)
                throw new CFviException(CFviException.BadArgument, "GrabSync", "No image is locked.");
            for (int i = 0; i < count; i++)
                m_video.GrabImageSync(m_image);
        }
    }

    public class CFviContinuousGrabFHC3312 : CFviContinuousGrab
    {
        internal CFviContinuousGrabFHC3312(CFviVideo video) : base(video) { }
    }

    public class CFviContinuousGrabFHC3313 : CFviContinuousGrab
    {
        internal CFviContinuousGrabFHC3313(CFviVideo video) : base(video) { }
    }

    public class CFviVideoFHC3312 : CFviVideo
    {
        public CFviContinuousGrabFHC3312 ContinuousGrab { get; }

        internal CFviVideoFHC3312(string frame) : base(DeviceType.FHC3312, frame)
        {
            ContinuousGrab = new CFviContinuousGrabFHC3312(this);
        }
    }

    public class CFviVideoFHC3313 : CFviVideo
    {
        public CFviContinuousGrabFHC3313 ContinuousGrab { get; }

        internal CFviVideoFHC3313(string frame) : base(DeviceType.FHC3313, frame)
        {
            ContinuousGrab = new CFviContinuousGrabFHC3313(this);
        }
    }
}
