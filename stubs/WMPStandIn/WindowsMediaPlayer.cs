// Stand-in for the Windows Media Player ActiveX control (AxWMPLib, WMPLib). These machines have no
// media renderer and no CD device, so this is a plain stand-in that lets the player's code run: it
// plays nothing aloud, but keeps the player's state and time as the control does, reads media
// metadata from the files through TagLibSharp, and takes its CD drives from the setting WMP_CDROM
// ("D=/path/disc1;E=/path/disc2": drive D: holds the audio files of that folder). Only the members
// the engine calls are here.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace WMPLib
{
    public enum WMPPlayState
    {
        wmppsUndefined = 0, wmppsStopped = 1, wmppsPaused = 2, wmppsPlaying = 3, wmppsScanForward = 4,
        wmppsScanReverse = 5, wmppsBuffering = 6, wmppsWaiting = 7, wmppsMediaEnded = 8,
        wmppsTransitioning = 9, wmppsReady = 10, wmppsReconnecting = 11, wmppsLast = 12
    }

    public enum WMPOpenState
    {
        wmposUndefined = 0, wmposPlaylistChanging = 1, wmposPlaylistLocating = 2, wmposPlaylistConnecting = 3,
        wmposPlaylistLoading = 4, wmposPlaylistOpening = 5, wmposPlaylistOpenNoMedia = 6,
        wmposPlaylistChanged = 7, wmposMediaChanging = 8, wmposMediaLocating = 9, wmposMediaConnecting = 10,
        wmposMediaLoading = 11, wmposMediaOpening = 12, wmposMediaOpen = 13
    }

    public interface IWMPMedia
    {
        string sourceURL { get; }
        double duration { get; }
        string durationString { get; }
        string getItemInfo(string attribute);
        bool isIdentical(IWMPMedia other);
    }

    public interface IWMPPlaylist
    {
        int count { get; }
        IWMPMedia this[int index] { get; }
    }

    /// <summary>A media item: its address, and the metadata read from its file when it has one.</summary>
    internal sealed class Media : IWMPMedia
    {
        private readonly Dictionary<string, string> _info = new Dictionary<string, string>();

        public Media(string url, string file)
        {
            sourceURL = url;
            _info["name"] = Path.GetFileNameWithoutExtension(file);
            try
            {
                using (var tag = TagLib.File.Create(file))
                {
                    _info["title"] = tag.Tag.Title ?? "";
                    _info["artist"] = tag.Tag.JoinedPerformers ?? "";
                    _info["album"] = tag.Tag.Album ?? "";
                    if (_info["title"] != "") _info["name"] = _info["title"];
                    _info["bitrate"] = (tag.Properties.AudioBitrate * 1000).ToString();
                    duration = tag.Properties.Duration.TotalSeconds;
                }
            }
            catch (Exception)
            {
                // A missing or unreadable file has no metadata and no length.
            }
        }

        public string sourceURL { get; private set; }
        public double duration { get; private set; }
        public string durationString { get { return AxWMPLib.AxWindowsMediaPlayer.TimeString(duration); } }

        public string getItemInfo(string attribute)
        {
            string value;
            return _info.TryGetValue(attribute.ToLowerInvariant(), out value) ? value : "";
        }

        public bool isIdentical(IWMPMedia other)
        {
            return other != null && other.sourceURL == sourceURL;
        }
    }

    internal sealed class Playlist : IWMPPlaylist
    {
        internal readonly List<IWMPMedia> Items;
        public Playlist(IEnumerable<IWMPMedia> items) { Items = items.ToList(); }
        public int count { get { return Items.Count; } }
        public IWMPMedia this[int index] { get { return Items[index]; } }
    }

    public sealed class WMPSettings
    {
        public int volume { get; set; } = 50;
        public int balance { get; set; }
        public bool mute { get; set; }
        public bool autoStart { get; set; } = true;
    }

    public sealed class WMPNetwork
    {
        private readonly AxWMPLib.AxWindowsMediaPlayer _player;
        internal WMPNetwork(AxWMPLib.AxWindowsMediaPlayer player) { _player = player; }

        /// <summary>"file" for a local path, the address's scheme otherwise, "" without media.</summary>
        public string sourceProtocol
        {
            get
            {
                string url = _player.URL;
                if (url == "") return "";
                int colon = url.IndexOf("://", StringComparison.Ordinal);
                return colon > 0 ? url.Substring(0, colon).ToLowerInvariant() : "file";
            }
        }
    }

    /// <summary>A stand-in CD drive: the audio files of a folder on this machine.</summary>
    public sealed class WMPCdrom
    {
        private static readonly string[] AudioExtensions = { ".mp3", ".wma", ".wav", ".mid" };
        private readonly AxWMPLib.AxWindowsMediaPlayer _player;
        private readonly string _folder;
        private readonly int _number;
        private IWMPPlaylist _playlist;

        internal WMPCdrom(AxWMPLib.AxWindowsMediaPlayer player, int number, string drive, string folder)
        {
            _player = player;
            _number = number;
            driveSpecifier = drive;
            _folder = folder;
        }

        public string driveSpecifier { get; private set; }

        /// <summary>Read once, as a disc is: the folder's files and their metadata stay until eject.</summary>
        public IWMPPlaylist Playlist
        {
            get
            {
                if (_playlist != null)
                    return _playlist;
                if (!Directory.Exists(_folder))
                    return _playlist = new Playlist(new IWMPMedia[0]);
                var files = Directory.GetFiles(_folder)
                    .Where(f => AudioExtensions.Contains(Path.GetExtension(f).ToLowerInvariant()))
                    .OrderBy(f => f, StringComparer.Ordinal);
                string letter = driveSpecifier.TrimEnd(':');
                return _playlist = new Playlist(files.Select((f, i) => (IWMPMedia)new Media("wmpcd://" + letter + "/" + (i + 1), f)));
            }
        }

        public void eject()
        {
            // Here eject only empties the playlist and raises CdromMediaChange; no tray opens as
            // it does with a real drive.
            _playlist = new Playlist(new IWMPMedia[0]);
            _player.RaiseCdromMediaChange(_number);
        }
    }

    public sealed class WMPCdromCollection
    {
        private readonly List<WMPCdrom> _drives = new List<WMPCdrom>();

        internal WMPCdromCollection(AxWMPLib.AxWindowsMediaPlayer player, string setting)
        {
            foreach (string part in (setting ?? "").Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries))
            {
                int eq = part.IndexOf('=');
                if (eq > 0)
                    _drives.Add(new WMPCdrom(player, _drives.Count, part.Substring(0, eq).Trim().TrimEnd(':') + ":", part.Substring(eq + 1)));
            }
        }

        public int count { get { return _drives.Count; } }
        public WMPCdrom Item(int index) { return _drives[index]; }
    }

    public sealed class WMPControls
    {
        private readonly AxWMPLib.AxWindowsMediaPlayer _player;
        internal WMPControls(AxWMPLib.AxWindowsMediaPlayer player) { _player = player; }

        public void play() { _player.Play(); }
        public void pause() { _player.Pause(); }
        public void stop() { _player.Stop(); }
        public void next() { _player.Step(1); }
        public void previous() { _player.Step(-1); }
        public void playItem(IWMPMedia media) { _player.Open(media, true); }

        public double currentPosition
        {
            get { return _player.Position; }
            set { _player.Position = value; }
        }

        public string currentPositionString
        {
            get { return _player.currentMedia == null ? "" : AxWMPLib.AxWindowsMediaPlayer.TimeString(_player.Position); }
        }
    }
}

namespace AxWMPLib
{
    using WMPLib;

    public class _WMPOCXEvents_OpenStateChangeEvent { public int newState; public _WMPOCXEvents_OpenStateChangeEvent(int newState) { this.newState = newState; } }
    public class _WMPOCXEvents_PlayStateChangeEvent { public int newState; public _WMPOCXEvents_PlayStateChangeEvent(int newState) { this.newState = newState; } }
    public class _WMPOCXEvents_CdromMediaChangeEvent { public int cdromNum; public _WMPOCXEvents_CdromMediaChangeEvent(int cdromNum) { this.cdromNum = cdromNum; } }
    public class _WMPOCXEvents_ClickEvent
    {
        public short nButton, nShiftState;
        public int fX, fY;
        public _WMPOCXEvents_ClickEvent(short nButton, short nShiftState, int fX, int fY) { this.nButton = nButton; this.nShiftState = nShiftState; this.fX = fX; this.fY = fY; }
    }

    public delegate void _WMPOCXEvents_OpenStateChangeEventHandler(object sender, _WMPOCXEvents_OpenStateChangeEvent e);
    public delegate void _WMPOCXEvents_PlayStateChangeEventHandler(object sender, _WMPOCXEvents_PlayStateChangeEvent e);
    public delegate void _WMPOCXEvents_CdromMediaChangeEventHandler(object sender, _WMPOCXEvents_CdromMediaChangeEvent e);
    public delegate void _WMPOCXEvents_ClickEventHandler(object sender, _WMPOCXEvents_ClickEvent e);

    /// <summary>The player control. While it plays, its position follows the clock.</summary>
    public class AxWindowsMediaPlayer : Control, ISupportInitialize
    {
        private readonly Stopwatch _clock = new Stopwatch();
        private readonly Timer _timer = new Timer { Interval = 100 };
        private double _position;
        private IWMPMedia _media;

        /// <summary>
        /// Unlike the AxWMPLib wrapper, which derives from AxHost and hosts the ActiveX control,
        /// this one derives from plain Control, so no ActiveX control is created and nothing is
        /// drawn but the black background.
        /// </summary>
        public AxWindowsMediaPlayer()
        {
            BackColor = System.Drawing.Color.Black;
            Ctlcontrols = new WMPControls(this);
            settings = new WMPSettings();
            network = new WMPNetwork(this);
            cdromCollection = new WMPCdromCollection(this, Environment.GetEnvironmentVariable("WMP_CDROM"));
            currentPlaylist = new Playlist(new IWMPMedia[0]);
            openState = WMPOpenState.wmposPlaylistOpenNoMedia;
            playState = WMPPlayState.wmppsUndefined;
            uiMode = "full";
            enableContextMenu = true;
            _timer.Tick += (s, e) => CheckEnd();
        }

        public event _WMPOCXEvents_OpenStateChangeEventHandler OpenStateChange;
        public event _WMPOCXEvents_PlayStateChangeEventHandler PlayStateChange;
        public event _WMPOCXEvents_CdromMediaChangeEventHandler CdromMediaChange;
        public event _WMPOCXEvents_ClickEventHandler ClickEvent;

        public void BeginInit() { }
        public void EndInit() { }

        public WMPControls Ctlcontrols { get; private set; }
        public WMPSettings settings { get; private set; }
        public WMPNetwork network { get; private set; }
        public WMPCdromCollection cdromCollection { get; private set; }
        public IWMPPlaylist currentPlaylist { get; set; }
        public WMPPlayState playState { get; private set; }
        public WMPOpenState openState { get; private set; }
        public string uiMode { get; set; }
        public bool enableContextMenu { get; set; }
        public bool stretchToFit { get; set; }
        public bool fullScreen { get; set; }

        public string URL
        {
            get { return _media == null ? "" : _media.sourceURL; }
            set { currentMedia = newMedia(value); }
        }

        public IWMPMedia currentMedia
        {
            get { return _media; }
            set { Open(value, false); }
        }

        public IWMPMedia newMedia(string url)
        {
            return new Media(url, url);
        }

        internal static string TimeString(double seconds)
        {
            int whole = (int)Math.Round(seconds);
            return (whole / 60).ToString("00") + ":" + (whole % 60).ToString("00");
        }

        internal double Position
        {
            get { return _position + _clock.Elapsed.TotalSeconds; }
            set { _position = Math.Max(0, value); if (_clock.IsRunning) _clock.Restart(); }
        }

        /// <summary>Opens a media item; one that is not in the current playlist replaces it.</summary>
        internal void Open(IWMPMedia media, bool transition)
        {
            if (IndexInPlaylist(media) < 0)
                currentPlaylist = new Playlist(new[] { media });
            Halt(0);
            _media = media;
            openState = WMPOpenState.wmposMediaOpen;
            OpenStateChange?.Invoke(this, new _WMPOCXEvents_OpenStateChangeEvent((int)openState));
            if (transition)
                SetState(WMPPlayState.wmppsTransitioning);
            if (transition || settings.autoStart)
                Play();
        }

        internal void Play()
        {
            if (_media == null) return;
            _position = playState == WMPPlayState.wmppsMediaEnded ? 0 : Position;
            _clock.Restart();
            _timer.Start();
            SetState(WMPPlayState.wmppsPlaying);
        }

        internal void Pause()
        {
            if (playState != WMPPlayState.wmppsPlaying) return;
            Halt(Position);
            SetState(WMPPlayState.wmppsPaused);
        }

        internal void Stop()
        {
            if (_media == null) return;
            Halt(0);
            SetState(WMPPlayState.wmppsStopped);
        }

        /// <summary>Moves within the current playlist; nothing happens past either end.</summary>
        internal void Step(int by)
        {
            int index = IndexInPlaylist(_media) + by;
            if (_media != null && index >= 0 && index < currentPlaylist.count)
                Open(currentPlaylist[index], true);
        }

        private int IndexInPlaylist(IWMPMedia media)
        {
            for (int i = 0; i < currentPlaylist.count; i++)
                if (currentPlaylist[i].isIdentical(media)) return i;
            return -1;
        }

        internal void RaiseCdromMediaChange(int number)
        {
            CdromMediaChange?.Invoke(this, new _WMPOCXEvents_CdromMediaChangeEvent(number));
        }

        private void Halt(double position)
        {
            _clock.Reset();
            _timer.Stop();
            _position = position;
        }

        private void SetState(WMPPlayState state)
        {
            playState = state;
            PlayStateChange?.Invoke(this, new _WMPOCXEvents_PlayStateChangeEvent((int)state));
        }

        /// <summary>At the media's length the state becomes MediaEnded, then a playlist goes on.</summary>
        private void CheckEnd()
        {
            // The end is found by the 100 ms timer polling Position, so MediaEnded arrives up to
            // one tick after the length is reached, where the real control reports it when its
            // renderer reaches the end of the media.
            if (playState != WMPPlayState.wmppsPlaying || _media.duration <= 0 || Position < _media.duration) return;
            IWMPMedia ended = _media;
            Halt(_media.duration);
            SetState(WMPPlayState.wmppsMediaEnded);
            if (_media == ended) Step(1);
        }

        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            var m = e as MouseEventArgs;
            // The shift state is always 0 here, and every button other than the right one reports
            // 1, whereas the real control passes the keys held and the actual button.
            ClickEvent?.Invoke(this, new _WMPOCXEvents_ClickEvent((short)(m != null && m.Button == MouseButtons.Right ? 2 : 1), 0, m?.X ?? 0, m?.Y ?? 0));
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) _timer.Dispose();
            base.Dispose(disposing);
        }
    }
}
