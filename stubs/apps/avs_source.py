#!/usr/bin/env python3
"""Stand-in for AviSynth's script loading (AviSynth is a Windows frame server and is not rebuilt).

It resolves an .avs script to the media that its source calls open and gives them as ffmpeg input
arguments, with the few calls that decide the output's size, rate and gain as ffmpeg filters ("vf", "af");
its other filters are not applied. Every stand-in that is handed an .avs uses this file:
the programs under apps/ import it, the .NET stand-ins run it as
    python3 avs_source.py SCRIPT.avs      -> prints {"video": [...], "audio": [...], "files": [...], "vf": "...", "af": "..."} as JSON
A script that opens nothing readable raises an error, as AviSynth would.
"""
import json, os, re, sys, tempfile

VIDEO_CALLS = ("directshowsource", "avisource", "avifilesource", "opendmlsource", "qtinput",
               "mpeg2source", "ffvideosource", "directshowsource2")
AUDIO_CALLS = ("nicac3source", "nicdtssource", "nicmpasource", "wavsource", "ffaudiosource")
BLANK_CALLS = ("blackness", "blankclip")
AUDIO_FILES = (".ac3", ".dts", ".mp3", ".mp2", ".mpa", ".wav", ".m4a", ".aac")  # opened by a video call, still sound only
RESIZE = re.compile(r"Resize\s*\(\s*(\d+)\s*,\s*(\d+)")
CALL = re.compile(r'\b([A-Za-z_][A-Za-z0-9_]*)\s*\(\s*"([^"]*)"([^)]*)\)')


def local_path(path):
    """A path as the program wrote it ("\\" joined) as a path of this machine."""
    return path.replace("\\", "/")


def d2v_files(d2v):
    """The source files that a DGIndex project file lists (line 2 is their count)."""
    with open(local_path(d2v), encoding="utf-8", errors="replace") as f:
        lines = f.read().splitlines()
    count = int(lines[1])
    return [local_path(l.strip()) for l in lines[2:2 + count]]


def input_args(files):
    if len(files) == 1:
        return ["-i", files[0]]
    if all(os.path.splitext(f)[1].lower() in (".vob", ".mpg", ".mpeg", ".m2v", ".mpe", ".m2p", ".mod", ".ts") for f in files):
        return ["-i", "concat:" + "|".join(files)]
    fd, listfile = tempfile.mkstemp(suffix=".ffconcat")
    with os.fdopen(fd, "w") as f:
        f.write("ffconcat version 1.0\n")
        for name in files:
            f.write("file '%s'\n" % os.path.abspath(name).replace("'", "'\\''"))
    return ["-f", "concat", "-safe", "0", "-i", listfile]


def resolve(script, depth=0):
    """{"video": ffmpeg input args or None, "audio": args or None, "files": media files}."""
    with open(local_path(script), encoding="utf-8", errors="replace") as f:
        text = "\n".join(l.split("#", 1)[0] for l in f.read().splitlines())
    video, audio, blank = [], [], False
    for name, arg, rest in CALL.findall(text):
        low = name.lower()
        if low == "import" and arg.lower().endswith(".avs") and depth < 8:
            inner = resolve(arg, depth + 1)
            video += inner["files"] if inner["video"] else []
            continue
        path = local_path(arg)
        if low == "mpeg2source" or path.lower().endswith(".d2v"):
            video += d2v_files(path)
        elif low in VIDEO_CALLS:
            if "video=false" in rest.replace(" ", "").lower() or os.path.splitext(path)[1].lower() in AUDIO_FILES:
                audio.append(path)
            else:
                video.append(path)
        elif low in AUDIO_CALLS:
            audio.append(path)
    if re.search(r"\b(%s)\b" % "|".join(BLANK_CALLS), text, re.I) and not video:
        blank = True
    video = list(dict.fromkeys(video))
    audio = list(dict.fromkeys(audio))
    missing = [m for m in video + audio if not os.path.isfile(m)]
    if missing:
        raise IOError("Script error: can't open " + ", ".join(missing))
    if not video and not audio and not blank:
        raise IOError("Script error: the script opens no media: " + script)
    if blank:
        vargs = ["-f", "lavfi", "-i", "color=c=black:s=640x480:r=25:d=10"]
    else:
        vargs = input_args(video) if video else None
    aargs = input_args(audio) if audio else (vargs if video else None)
    # The frame size of the script's last resize (Weave doubles the fields' height) and its last ChangeFPS, as an
    # ffmpeg filter, applied by the stand-ins that render the script.
    vf = ["scale=%s:%d" % (w, int(h) * (2 if re.search(r"\bWeave\s*\(", text) else 1)) for w, h in RESIZE.findall(text)][-1:]
    vf += ["fps=" + f for f in re.findall(r"ChangeFPS\s*\(\s*([\d.]+)", text)][-1:]
    # The sample rate of its last SSRC and the gain of its last AmplifydB, as an ffmpeg audio filter.
    af = ["aresample=" + r for r in re.findall(r"SSRC\s*\(\s*(\d+)", text)][-1:]
    af += ["volume=%sdB" % g for g in re.findall(r"AmplifydB\s*\(\s*\w+\s*,\s*(-?[\d.]+)", text)][-1:]
    return {"video": vargs, "audio": aargs, "files": video + audio, "vf": ",".join(vf) or None, "af": ",".join(af) or None}


def media_input(path):
    """ffmpeg input args for any file a stand-in is handed: an .avs is resolved, other files are read as they are."""
    if path.lower().endswith(".avs"):
        r = resolve(path)
        return r["video"] or r["audio"], r
    return ["-i", local_path(path)], None


if __name__ == "__main__":
    try:
        print(json.dumps(resolve(sys.argv[1])))
    except Exception as e:
        print(str(e), file=sys.stderr)
        sys.exit(1)
