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
  public sealed class PassingResponse : pb::IMessage<PassingResponse>
      , pb::IBufferMessage
  {
    private static readonly pb::MessageParser<PassingResponse> _parser = new pb::MessageParser<PassingResponse>(() => new PassingResponse());
    private pb::UnknownFieldSet _unknownFields;

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)] 
    public static pb::MessageParser<PassingResponse> Parser { get { return _parser; } }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)] 
    public static pbr::MessageDescriptor Descriptor {
      get { return global::PelvaNor.Ubidium.ServicePassingReflection.Descriptor.MessageTypes[1]; }
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)] 
    pbr::MessageDescriptor pb::IMessage.Descriptor {
      get { return Descriptor; }
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public PassingResponse() {
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public PassingResponse(PassingResponse other) : this() {
      switch (other.ResponseCase) {
        case ResponseOneofCase.Error:
          Error = other.Error.Clone();
          break;
        case ResponseOneofCase.Passing:
          Passing = other.Passing.Clone();
          break;
        case ResponseOneofCase.Welcome:
          Welcome = other.Welcome.Clone();
          break;
      }

      _unknownFields = pb::UnknownFieldSet.Clone(other._unknownFields);
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public PassingResponse Clone() {
      return new PassingResponse(this);
    }

    /// <summary>Field number for the "error" field.</summary>
    public const int ErrorFieldNumber = 1;
    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public Error Error {
      get { return responseCase_ == ResponseOneofCase.Error ? (Error) response_ : null; }
      set {
        response_ = value;
        responseCase_ = value == null ? ResponseOneofCase.None : ResponseOneofCase.Error;
      }
    }

    /// <summary>Field number for the "passing" field.</summary>
    public const int PassingFieldNumber = 2;
    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public Passing Passing {
      get { return responseCase_ == ResponseOneofCase.Passing ? (Passing) response_ : null; }
      set {
        response_ = value;
        responseCase_ = value == null ? ResponseOneofCase.None : ResponseOneofCase.Passing;
      }
    }

    /// <summary>Field number for the "welcome" field.</summary>
    public const int WelcomeFieldNumber = 3;
    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public Welcome Welcome {
      get { return responseCase_ == ResponseOneofCase.Welcome ? (Welcome) response_ : null; }
      set {
        response_ = value;
        responseCase_ = value == null ? ResponseOneofCase.None : ResponseOneofCase.Welcome;
      }
    }

    private object response_;
    /// <summary>Enum of possible cases for the "response" oneof.</summary>
    public enum ResponseOneofCase {
      None = 0,
      Error = 1,
      Passing = 2,
      Welcome = 3,
    }
    private ResponseOneofCase responseCase_ = ResponseOneofCase.None;
    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public ResponseOneofCase ResponseCase {
      get { return responseCase_; }
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public void ClearResponse() {
      responseCase_ = ResponseOneofCase.None;
      response_ = null;
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public override bool Equals(object other) {
      return Equals(other as PassingResponse);
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public bool Equals(PassingResponse other) {
      if (ReferenceEquals(other, null)) {
        return false;
      }
      if (ReferenceEquals(other, this)) {
        return true;
      }
      if (!object.Equals(Error, other.Error)) return false;
      if (!object.Equals(Passing, other.Passing)) return false;
      if (!object.Equals(Welcome, other.Welcome)) return false;
      if (ResponseCase != other.ResponseCase) return false;
      return Equals(_unknownFields, other._unknownFields);
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public override int GetHashCode() {
      int hash = 1;
      if (responseCase_ == ResponseOneofCase.Error) hash ^= Error.GetHashCode();
      if (responseCase_ == ResponseOneofCase.Passing) hash ^= Passing.GetHashCode();
      if (responseCase_ == ResponseOneofCase.Welcome) hash ^= Welcome.GetHashCode();
      hash ^= (int) responseCase_;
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
      if (responseCase_ == ResponseOneofCase.Error) {
        output.WriteRawTag(10);
        output.WriteMessage(Error);
      }
      if (responseCase_ == ResponseOneofCase.Passing) {
        output.WriteRawTag(18);
        output.WriteMessage(Passing);
      }
      if (responseCase_ == ResponseOneofCase.Welcome) {
        output.WriteRawTag(26);
        output.WriteMessage(Welcome);
      }
      if (_unknownFields != null) {
        _unknownFields.WriteTo(ref output);
      }
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public int CalculateSize() {
      int size = 0;
      if (responseCase_ == ResponseOneofCase.Error) {
        size += 1 + pb::CodedOutputStream.ComputeMessageSize(Error);
      }
      if (responseCase_ == ResponseOneofCase.Passing) {
        size += 1 + pb::CodedOutputStream.ComputeMessageSize(Passing);
      }
      if (responseCase_ == ResponseOneofCase.Welcome) {
        size += 1 + pb::CodedOutputStream.ComputeMessageSize(Welcome);
      }
      if (_unknownFields != null) {
        size += _unknownFields.CalculateSize();
      }
      return size;
    }

    [DebuggerNonUserCode]
    [GeneratedCode("protoc", null)]
    public void MergeFrom(PassingResponse other) {
      if (other == null) {
        return;
      }
      switch (other.ResponseCase) {
        case ResponseOneofCase.Error:
          if (Error == null) {
            Error = new global::PelvaNor.Ubidium.Error();
          }
          Error.MergeFrom(other.Error);
          break;
        case ResponseOneofCase.Passing:
          if (Passing == null) {
            Passing = new global::PelvaNor.Ubidium.Passing();
          }
          Passing.MergeFrom(other.Passing);
          break;
        case ResponseOneofCase.Welcome:
          if (Welcome == null) {
            Welcome = new global::PelvaNor.Ubidium.Welcome();
          }
          Welcome.MergeFrom(other.Welcome);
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
            global::PelvaNor.Ubidium.Error subBuilder = new global::PelvaNor.Ubidium.Error();
            if (responseCase_ == ResponseOneofCase.Error) {
              subBuilder.MergeFrom(Error);
            }
            input.ReadMessage(subBuilder);
            Error = subBuilder;
            break;
          }
          case 18: {
            global::PelvaNor.Ubidium.Passing subBuilder = new global::PelvaNor.Ubidium.Passing();
            if (responseCase_ == ResponseOneofCase.Passing) {
              subBuilder.MergeFrom(Passing);
            }
            input.ReadMessage(subBuilder);
            Passing = subBuilder;
            break;
          }
          case 26: {
            global::PelvaNor.Ubidium.Welcome subBuilder = new global::PelvaNor.Ubidium.Welcome();
            if (responseCase_ == ResponseOneofCase.Welcome) {
              subBuilder.MergeFrom(Welcome);
            }
            input.ReadMessage(subBuilder);
            Welcome = subBuilder;
            break;
          }
        }
      }
    }
  }

  // @@protoc_insertion_point(container_scope:PelvaNor.Ubidium)
}

#endregion
