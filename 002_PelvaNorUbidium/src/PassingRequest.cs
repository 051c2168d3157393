using pb = Google.Protobuf;
using pbc = global::Google.Protobuf.Collections;
using pbr = global::Google.Protobuf.Reflection;
using scg = global::System.Collections.Generic;
#pragma warning disable 1591, 0612, 3021
#region Designer generated code

using System;
using System.CodeDom.Compiler;
using System.Diagnostics;
using Google.Protobuf;

namespace PelvaNor.Ubidium {
  public sealed class PassingRequest : pb::IMessage<PassingRequest>
      , pb::IBufferMessage
  {
    private static readonly pb::MessageParser<PassingRequest> _parser = new pb::MessageParser<PassingRequest>(() => new PassingRequest());
    private pb::UnknownFieldSet _unknownFields;

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)] 
    public static pb::MessageParser<PassingRequest> Parser { get { return _parser; } }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)] 
    public static pbr::MessageDescriptor Descriptor {
      get { return global::PelvaNor.Ubidium.ServicePassingReflection.Descriptor.MessageTypes[0]; }
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)] 
    pbr::MessageDescriptor pb::IMessage.Descriptor {
      get { return Descriptor; }
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public PassingRequest() {
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public PassingRequest(PassingRequest other) : this() {
      switch (other.CmdCase) {
        case CmdOneofCase.Get:
          Get = other.Get.Clone();
          break;
        case CmdOneofCase.Stop:
          Stop = other.Stop.Clone();
          break;
        case CmdOneofCase.Ack:
          Ack = other.Ack.Clone();
          break;
      }

      _unknownFields = pb::UnknownFieldSet.Clone(other._unknownFields);
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public PassingRequest Clone() {
      return new PassingRequest(this);
    }

    /// <summary>Field number for the "get" field.</summary>
    public const int GetFieldNumber = 1;
    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public CmdGetPassings Get {
      get { return cmdCase_ == CmdOneofCase.Get ? (CmdGetPassings) cmd_ : null; }
      set {
        cmd_ = value;
        cmdCase_ = value == null ? CmdOneofCase.None : CmdOneofCase.Get;
      }
    }

    /// <summary>Field number for the "stop" field.</summary>
    public const int StopFieldNumber = 2;
    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public CmdStopPassings Stop {
      get { return cmdCase_ == CmdOneofCase.Stop ? (CmdStopPassings) cmd_ : null; }
      set {
        cmd_ = value;
        cmdCase_ = value == null ? CmdOneofCase.None : CmdOneofCase.Stop;
      }
    }

    /// <summary>Field number for the "ack" field.</summary>
    public const int AckFieldNumber = 3;
    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public CmdAckPassing Ack {
      get { return cmdCase_ == CmdOneofCase.Ack ? (CmdAckPassing) cmd_ : null; }
      set {
        cmd_ = value;
        cmdCase_ = value == null ? CmdOneofCase.None : CmdOneofCase.Ack;
      }
    }

    private object cmd_;
    /// <summary>Enum of possible cases for the "cmd" oneof.</summary>
    public enum CmdOneofCase {
      None = 0,
      Get = 1,
      Stop = 2,
      Ack = 3,
    }
    private CmdOneofCase cmdCase_ = CmdOneofCase.None;
    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public CmdOneofCase CmdCase {
      get { return cmdCase_; }
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public void ClearCmd() {
      cmdCase_ = CmdOneofCase.None;
      cmd_ = null;
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public override bool Equals(object other) {
      return Equals(other as PassingRequest);
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public bool Equals(PassingRequest other) {
      if (ReferenceEquals(other, null)) {
        return false;
      }
      if (ReferenceEquals(other, this)) {
        return true;
      }
      if (!object.Equals(Get, other.Get)) return false;
      if (!object.Equals(Stop, other.Stop)) return false;
      if (!object.Equals(Ack, other.Ack)) return false;
      if (CmdCase != other.CmdCase) return false;
      return Equals(_unknownFields, other._unknownFields);
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public override int GetHashCode() {
      int hash = 1;
      if (cmdCase_ == CmdOneofCase.Get) hash ^= Get.GetHashCode();
      if (cmdCase_ == CmdOneofCase.Stop) hash ^= Stop.GetHashCode();
      if (cmdCase_ == CmdOneofCase.Ack) hash ^= Ack.GetHashCode();
      hash ^= (int) cmdCase_;
      if (_unknownFields != null) {
        hash ^= _unknownFields.GetHashCode();
      }
      return hash;
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public override string ToString() {
      return pb::JsonFormatter.ToDiagnosticString(this);
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public void WriteTo(pb::CodedOutputStream output) {
      output.WriteRawMessage(this);
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    void pb::IBufferMessage.InternalWriteTo(ref pb::WriteContext output) {
      if (cmdCase_ == CmdOneofCase.Get) {
        output.WriteRawTag(10);
        output.WriteMessage(Get);
      }
      if (cmdCase_ == CmdOneofCase.Stop) {
        output.WriteRawTag(18);
        output.WriteMessage(Stop);
      }
      if (cmdCase_ == CmdOneofCase.Ack) {
        output.WriteRawTag(26);
        output.WriteMessage(Ack);
      }
      if (_unknownFields != null) {
        _unknownFields.WriteTo(ref output);
      }
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public int CalculateSize() {
      int size = 0;
      if (cmdCase_ == CmdOneofCase.Get) {
        size += 1 + pb::CodedOutputStream.ComputeMessageSize(Get);
      }
      if (cmdCase_ == CmdOneofCase.Stop) {
        size += 1 + pb::CodedOutputStream.ComputeMessageSize(Stop);
      }
      if (cmdCase_ == CmdOneofCase.Ack) {
        size += 1 + pb::CodedOutputStream.ComputeMessageSize(Ack);
      }
      if (_unknownFields != null) {
        size += _unknownFields.CalculateSize();
      }
      return size;
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public void MergeFrom(PassingRequest other) {
      if (other == null) {
        return;
      }
      switch (other.CmdCase) {
        case CmdOneofCase.Get:
          if (Get == null) {
            Get = new global::PelvaNor.Ubidium.CmdGetPassings();
          }
          Get.MergeFrom(other.Get);
          break;
        case CmdOneofCase.Stop:
          if (Stop == null) {
            Stop = new global::PelvaNor.Ubidium.CmdStopPassings();
          }
          Stop.MergeFrom(other.Stop);
          break;
        case CmdOneofCase.Ack:
          if (Ack == null) {
            Ack = new global::PelvaNor.Ubidium.CmdAckPassing();
          }
          Ack.MergeFrom(other.Ack);
          break;
      }

      _unknownFields = pb::UnknownFieldSet.MergeFrom(_unknownFields, other._unknownFields);
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public void MergeFrom(pb::CodedInputStream input) {
      input.ReadRawMessage(this);
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    void pb::IBufferMessage.InternalMergeFrom(ref pb::ParseContext input) {
      uint tag;
      while ((tag = input.ReadTag()) != 0) {
        switch(tag) {
          default:
            _unknownFields = pb::UnknownFieldSet.MergeFieldFrom(_unknownFields, ref input);
            break;
          case 10: {
            global::PelvaNor.Ubidium.CmdGetPassings subBuilder = new global::PelvaNor.Ubidium.CmdGetPassings();
            if (cmdCase_ == CmdOneofCase.Get) {
              subBuilder.MergeFrom(Get);
            }
            input.ReadMessage(subBuilder);
            Get = subBuilder;
            break;
          }
          case 18: {
            global::PelvaNor.Ubidium.CmdStopPassings subBuilder = new global::PelvaNor.Ubidium.CmdStopPassings();
            if (cmdCase_ == CmdOneofCase.Stop) {
              subBuilder.MergeFrom(Stop);
            }
            input.ReadMessage(subBuilder);
            Stop = subBuilder;
            break;
          }
          case 26: {
            global::PelvaNor.Ubidium.CmdAckPassing subBuilder = new global::PelvaNor.Ubidium.CmdAckPassing();
            if (cmdCase_ == CmdOneofCase.Ack) {
              subBuilder.MergeFrom(Ack);
            }
            input.ReadMessage(subBuilder);
            Ack = subBuilder;
            break;
          }
        }
      }
    }
  }

  // @@protoc_insertion_point(container_scope:PelvaNor.Ubidium)
}

#endregion
